Imports ANSI_Viewer.Bin.BinFunctions
Namespace Fonts
''' <summary>
''' Holds one font as an ANSIFONT_CHUNK: a header record of metadata, 94 AFNT_CHAR entries for DOS
''' codes 33 to 126, and one CHAR_CHUNK of cells and smush pairs per defined character. Data enters
''' through the AnsiFont constructor or ReadFontFile. It is edited through the properties and leaves
''' through WriteFontFile, the CType operators, and the preview and ANSI export methods.
''' </summary>
Public Class ATEFont
    Implements IDisposable
    ''' <summary>
    ''' Only Dispose touches these two bitmaps in this class, releasing them if they are set.
    ''' </summary>
    Private _LargePreviewImage As Bitmap = Nothing    'non-Cloned Preview Image
    Private _SmallPreviewImage As Bitmap = Nothing    'non-Cloned Preview Image
    ''' <summary>
    ''' Folder for the preview PNGs. Its setter also fixes the two file names below from the font ID
    ''' current at that moment.
    ''' </summary>
    Private _PreviewFilesDirLocation As String = ""
    Private _LargePreviewImageFileName As String = ""
    Private _SmallPreviewImageFileName As String = ""
    ''' <summary>
    ''' True while a constructor or ReadFontFile is loading data. ReadFontFile returns False at once
    ''' when it is already set.
    ''' </summary>
    Private _Importing As Boolean = False

    ''' <summary>
    ''' Chunk labels are kept both as bytes, for writing, and as strings, for comparing with what
    ''' ReadFixLenString returns.
    ''' </summary>
    Public Shared bFORM() As Byte = {AscW("F"), AscW("O"), AscW("R"), AscW("M")}
    Public Shared sFORM As String = "FORM"
    Public Shared bANSIFONT() As Byte = {AscW("A"), AscW("N"), AscW("S"), AscW("I"), AscW("F"), AscW("O"), AscW("N"), AscW("T")}
    Public Shared sANSIFONT As String = "ANSIFONT"
    Public Shared bAFNT() As Byte = {AscW("A"), AscW("F"), AscW("N"), AscW("T")}
    Public Shared sAFNT As String = "AFNT"
    Public Shared bCHAR() As Byte = {AscW("C"), AscW("H"), AscW("A"), AscW("R")}
    Public Shared sCHAR As String = "CHAR"
    ''' <summary>
    ''' The AFNT chunk body is always 896 bytes: 144 bytes of header fields plus 94 entries of 8
    ''' bytes. bAFNTSize is that count big-endian: 3 * 256 + 128 = 896.
    ''' </summary>
    Public Shared AFNTSize As Integer = 896
    Public Shared bAFNTSize() As Byte = {0, 0, 3, 128}
    Public FORMSize As Integer = 0
    Public bFORMSize() As Byte = {0, 0, 0, 0}
    Public ANSIFONTSize As Integer = 0
    Public bANSIFONTSize() As Byte = {0, 0, 0, 0}

    ''' <summary>
    ''' FontDataCreationCompleted is raised once loaded character data is complete. FontSaved is
    ''' raised at the end of WriteFontFile, even when no path was given.
    ''' </summary>
    Public Event FontDataCreationCompleted(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event FontSaved(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event PreviewImageCreated(ByVal Sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Everything the font holds lives in this object. Nearly every property below reads and writes
    ''' straight through it, so it must not be Nothing while they are used.
    ''' </summary>
    Public Property ChunkData() As ANSIFONT_CHUNK = Nothing
    Public Property PreviewImagesCaching() As Boolean = True

    ''' <summary>
    ''' Setting a different folder rebuilds both PNG paths from the current ID. A later ID change
    ''' does not update them, and assigning the same value again does nothing.
    ''' </summary>
    Public Property PreviewFilesDirLocation() As String
        Get
            Return _PreviewFilesDirLocation
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(value, _PreviewFilesDirLocation) Then
                _PreviewFilesDirLocation = value
                _LargePreviewImageFileName = IO.Path.Combine(value, "ATEFNT_" & _ChunkData.AFNT.MAIN.ID & ".PNG")
                _SmallPreviewImageFileName = IO.Path.Combine(value, "ATEFNT_TN_" & _ChunkData.AFNT.MAIN.ID & ".PNG")
            End If
        End Set
    End Property

#Region "AnsiFont Properties"

    ''' <summary>
    ''' The string properties trim on read. On write they trim and then cut to the field width
    ''' AFNT_MAIN.toBytes lays out: 32 characters here, 25 for Name and 35 for CreatedBy.
    ''' </summary>
    Public Property ID() As String
        Get
            Return _ChunkData.AFNT.MAIN.ID.Trim
        End Get
        Set(ByVal value As String)
            _ChunkData.AFNT.MAIN.ID = Left(value.Trim, 32)
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _ChunkData.AFNT.MAIN.NAME.Trim
        End Get
        Set(ByVal value As String)
            _ChunkData.AFNT.MAIN.NAME = Left(value.Trim, 25)
        End Set
    End Property
    Public Property CreatedBy() As String
        Get
            Return _ChunkData.AFNT.MAIN.CREATEDBY.Trim
        End Get
        Set(ByVal value As String)
            _ChunkData.AFNT.MAIN.CREATEDBY = Left(value.Trim, 35)
        End Set
    End Property
    ''' <summary>
    ''' Dates are stored as YYYYMMDD-HHNNSS strings. A malformed stored string makes the getter
    ''' throw the ArgumentException from StrDateToDate.
    ''' </summary>
    Public Property DateCreated() As DateTime
        Get
            Return StrDateToDate(_ChunkData.AFNT.MAIN.DATECREATED)
        End Get
        Set(ByVal value As DateTime)
            _ChunkData.AFNT.MAIN.DATECREATED = DateToStrDate(value)
        End Set
    End Property

    Public Property DateChanged() As DateTime
        Get
            Return StrDateToDate(_ChunkData.AFNT.MAIN.LASTCHANGED)
        End Get
        Set(ByVal value As DateTime)
            _ChunkData.AFNT.MAIN.LASTCHANGED = DateToStrDate(value)
        End Set
    End Property

    ''' <summary>
    ''' The enum is stored in a single byte, so its values must fit in 0 to 255.
    ''' </summary>
    Public Property FontType() As eAnsiFontTypes
        Get
            Return CType(_ChunkData.AFNT.MAIN.FONTTYPE, eAnsiFontTypes)
        End Get
        Set(ByVal value As eAnsiFontTypes)
            _ChunkData.AFNT.MAIN.FONTTYPE = CByte(value)
        End Set
    End Property

    ''' <summary>
    ''' The spacing and height settings are raw bytes passed to and from AFNT_MAIN with no range
    ''' check.
    ''' </summary>
    Public Property EmptyLineHeight() As Byte
        Get
            Return _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT
        End Get
        Set(ByVal value As Byte)
            _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT = value
        End Set
    End Property
    Public Property LetterSpacing() As Byte
        Get
            Return _ChunkData.AFNT.MAIN.LETTERSPACING
        End Get
        Set(ByVal value As Byte)
            _ChunkData.AFNT.MAIN.LETTERSPACING = value
        End Set
    End Property
    Public Property LineSpacing() As Byte
        Get
            Return _ChunkData.AFNT.MAIN.LINESPACING
        End Get
        Set(ByVal value As Byte)
            _ChunkData.AFNT.MAIN.LINESPACING = value
        End Set
    End Property
    Public Property SpaceWidth() As Byte
        Get
            Return _ChunkData.AFNT.MAIN.SPACEWIDTH
        End Get
        Set(ByVal value As Byte)
            _ChunkData.AFNT.MAIN.SPACEWIDTH = value
        End Set
    End Property
    Public Property BaseLineHeight() As Byte
        Get
            Return _ChunkData.AFNT.MAIN.BASELINEHEIGHT
        End Get
        Set(ByVal value As Byte)
            _ChunkData.AFNT.MAIN.BASELINEHEIGHT = value
        End Set
    End Property

    Public Property AllCase() As eLetterCase
        Get
            Return CType(_ChunkData.AFNT.MAIN.ALLCASE, eLetterCase)
        End Get
        Set(ByVal value As eLetterCase)
            _ChunkData.AFNT.MAIN.ALLCASE = CByte(value)
        End Set
    End Property
    ''' <summary>
    ''' The flags are bytes in the record: only 1 reads as True and any other value as False.
    ''' Writing stores 1 or 0.
    ''' </summary>
    Public Property AllowOverLap() As Boolean
        Get
            Return IIf(_ChunkData.AFNT.MAIN.ALLOWOVERLAP = 1, True, False)
        End Get
        Set(ByVal value As Boolean)
            _ChunkData.AFNT.MAIN.ALLOWOVERLAP = IIf(value, 1, 0)
        End Set
    End Property
    Public Property UpperEqLower() As Boolean
        Get
            Return IIf(_ChunkData.AFNT.MAIN.UPPEREQLOWER = 1, True, False)
        End Get
        Set(ByVal value As Boolean)
            _ChunkData.AFNT.MAIN.UPPEREQLOWER = IIf(value, 1, 0)
        End Set
    End Property


    ''' <summary>
    ''' Exposes the 94-entry array itself, so edits to its elements go straight into the chunk data.
    ''' </summary>
    Public Property Characters() As AFNT_CHAR()
        Get
            Return _ChunkData.AFNT.CHARS
        End Get
        Set(ByVal value As AFNT_CHAR())
            _ChunkData.AFNT.CHARS = value
        End Set
    End Property
    ''' <summary>
    ''' Default indexer by slot, which is the DOS code minus 33 (0 to 93). It returns Nothing for an
    ''' undefined slot. Setting Nothing marks the slot undefined and any chunk marks it defined.
    ''' MAXWIDTH and MAXHEIGHT are not touched, so they must already match the chunk being stored.
    ''' </summary>
    Default Public Property CharData(ByVal idx As Byte) As CHAR_CHUNK
        Get
            'Get the Characters Collection
            If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
                'Pass the Range Request to the AFNT_CHUNK
                Return _ChunkData.CHAR_CHUNKS(idx)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As CHAR_CHUNK)
            If value Is Nothing Then
                _ChunkData.AFNT.CHARS(idx).DEFINED = 0
            Else
                _ChunkData.AFNT.CHARS(idx).DEFINED = 1
            End If
            _ChunkData.CHAR_CHUNKS(idx) = value
        End Set
    End Property
    ''' <summary>
    ''' Column smush pair, stored at SMUSHBLOCK(col). For an undefined slot the getter falls through
    ''' and returns a default CHAR_SMUSH with NEAR and FAR 0, and the setter does nothing.
    ''' </summary>
    Public Property VSmush(ByVal idx As Byte, ByVal col As Integer) As CHAR_SMUSH
        Get
            'Get the Characters Collection
            If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
                'Pass the Range Request to the AFNT_CHUNK
                Return _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(col)
            End If
        End Get
        Set(ByVal value As CHAR_SMUSH)
            If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
                _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(col) = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Row smush pair, stored after the MAXWIDTH column entries: with MAXWIDTH 5, row 2 is
    ''' SMUSHBLOCK(7). An undefined slot behaves as in VSmush.
    ''' </summary>
    Public Property HSmush(ByVal idx As Byte, ByVal row As Integer) As CHAR_SMUSH
        Get
            'Get the Characters Collection
            If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
                'Pass the Range Request to the AFNT_CHUNK
                Return _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(_ChunkData.AFNT.CHARS(idx).MAXWIDTH + row)
            End If
        End Get
        Set(ByVal value As CHAR_SMUSH)
            If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
                _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(_ChunkData.AFNT.CHARS(idx).MAXWIDTH + row) = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cells are row-major, at index MAXWIDTH * Y + X: with MAXWIDTH 5, the cell X = 2, Y = 1 is
    ''' CHARBLOCK(7). An X past MAXWIDTH - 1 lands in the next row. An undefined slot reads as an
    ''' all-zero CHAR_CHAR.
    ''' </summary>
    Public Property CharItem(ByVal idx As Byte, ByVal X As Integer, ByVal Y As Integer) As CHAR_CHAR
        Get
            If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
                Return _ChunkData.CHAR_CHUNKS(idx).CHARBLOCK(_ChunkData.AFNT.CHARS(idx).MAXWIDTH * Y + X)
            End If
        End Get
        Set(ByVal value As CHAR_CHAR)
            If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
                _ChunkData.CHAR_CHUNKS(idx).CHARBLOCK(_ChunkData.AFNT.CHARS(idx).MAXWIDTH * Y + X) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the number of slots (94 after construction), not the number of defined characters;
    ''' DefinedCharsCount gives that.
    ''' </summary>
    Public ReadOnly Property CharCount() As Byte
        Get
            Return _ChunkData.AFNT.CHARS.Length
        End Get
    End Property
    ''' <summary>
    ''' Width and height are maximised separately over the defined slots, so they may come from
    ''' different characters: a 6x4 and a 3x7 character give 6x7. With no defined slot the result is
    ''' 0x0.
    ''' </summary>
    Public ReadOnly Property MaxCharDimensions() As Size
        Get
            Dim maxY As Integer = 0
            Dim maxX As Integer = 0
            For Idx As Integer = 0 To CharCount - 1
                If Characters(Idx).DEFINED = 1 Then
                    maxX = Math.Max(maxX, Characters(Idx).MAXWIDTH)
                    maxY = Math.Max(maxY, Characters(Idx).MAXHEIGHT)
                End If
            Next
            Dim maxSize As New Point(maxX, maxY)
            Return New Size(maxSize)
        End Get
    End Property
    ''' <summary>
    ''' Counts the slots whose DEFINED byte is exactly 1. The count is at most 94, which fits in a
    ''' Byte.
    ''' </summary>
    Public ReadOnly Property DefinedCharsCount() As Byte
        Get
            'Count of Defined Characters
            Dim Idx As Integer
            Dim iDefinedChars As Byte = 0
            For Idx = 0 To _ChunkData.AFNT.CHARS.Length - 1
                If _ChunkData.AFNT.CHARS(Idx).DEFINED = 1 Then
                    iDefinedChars = iDefinedChars + 1
                End If
            Next
            Return iDefinedChars
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Returns a 2x16 flag table: row 0 marks foreground colours used and row 1 background colours,
    ''' with 1 meaning used. Cells holding code 32 or 255 on background 0 count as blank and are
    ''' skipped. A colour above 15 would index past the table.
    ''' </summary>
    Public Function ColorsUsed() As Byte(,)
        Dim usedColors(1, 15) As Byte
        Dim ch As CHAR_CHAR
        For j As Integer = 0 To CharCount - 1
            If _ChunkData.AFNT.CHARS(j).DEFINED = 1 Then
                ' Every cell of a defined block is checked, wherever it sits in the character.
                For Idx As Integer = 0 To _ChunkData.CHAR_CHUNKS(j).CHARBLOCK.Length - 1
                    ch = _ChunkData.CHAR_CHUNKS(j).CHARBLOCK(Idx)
                    If Not ((ch.CHARVALUE = 32 Or ch.CHARVALUE = 255) And ch.BACKCOLOR = 0) Then
                        usedColors(0, ch.FORECOLOR) = 1
                        usedColors(1, ch.BACKCOLOR) = 1
                    End If
                Next
            End If
        Next

        Return usedColors
    End Function
    ''' <summary>
    ''' Runs RecalcSmushPoints on every slot; undefined slots are skipped inside it.
    ''' </summary>
    Public Sub RecalcAllSmushPoints()
        For Idx As Integer = 0 To CharCount - 1
            RecalcSmushPoints(Idx)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds one defined slot's smush pairs from its cells. For each row, NEAR is the column of
    ''' the first non-space cell and FAR is the gap from the last one to the right edge; columns do
    ''' the same top to bottom. Example: row "  ##  " at width 6 gives NEAR 2 and FAR 6 - 1 - 3 = 2.
    ''' </summary>
    Public Sub RecalcSmushPoints(ByVal idx As Byte)
        If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
            Dim x As Integer
            Dim y As Integer
            Dim Cols As Integer
            Dim Rows As Integer
            Dim vs As CHAR_SMUSH
            Dim hs As CHAR_SMUSH

            'Clear out all current values
            For i As Integer = 0 To _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK.Length - 1
                ' Every pair starts at -1/-1. That value marks a row or column with no non-space
                ' cell, and it is what remains everywhere when overlap is off.
                _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(i) = New CHAR_SMUSH With {.NEAR = -1, .FAR = -1}
            Next

            'Nothing todo if Overlap is not allowed all spacing is the max dimensions
            If Me.AllowOverLap = False Then
                Exit Sub
            End If

            'First Pass Get the Smush Values for the Characters
            Cols = Me.Characters(idx).MAXWIDTH
            Rows = Me.Characters(idx).MAXHEIGHT
            ' A zero width or height leaves every pair at -1.
            If Cols > 0 And Rows > 0 Then
                For y = 0 To Rows - 1
                    For x = 0 To Cols - 1
                        'Should not Smush against Empty Spaces
                        If Me.CharItem(idx, x, y).CHARVALUE <> 32 Then
                            ' Only code 32 counts as empty here. CHAR_SMUSH is a structure, so hs
                            ' and vs are copies, and only the writes back through HSmush and
                            ' VSmush store the changes.
                            hs = Me.HSmush(idx, y)
                            vs = Me.VSmush(idx, x)

                            'Update the NEAR and FAR values
                            If hs.NEAR = -1 Then
                                'First non-Blank Character
                                hs.NEAR = x
                                ' x runs left to right, so later hits in the row keep overwriting
                                ' FAR, which ends as the gap after the rightmost non-space cell.
                                hs.FAR = Cols - 1 - x
                            Else
                                'Last Non-Blank Character
                                hs.FAR = Cols - 1 - x
                            End If

                            ' y is the outer loop, so a column's first hit comes from its top
                            ' non-space cell and its last FAR write from the bottom one.
                            If vs.NEAR = -1 Then
                                'First non-Blank Character
                                vs.NEAR = y
                                vs.FAR = Rows - 1 - y
                            Else
                                'Last Non-Blank Character
                                vs.FAR = Rows - 1 - y
                            End If

                            'Save the changes back to the Smush Structure
                            Me.HSmush(idx, y) = hs
                            Me.VSmush(idx, x) = vs
                        End If
                    Next
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recolours every defined cell through a list of mappings. Each cell is matched against a copy
    ''' of its original colours, so mappings do not chain: with 1→2 and 2→3, foreground 1 becomes 2,
    ''' not 3. When two mappings share a FromColor, the later one in the list wins.
    ''' </summary>
    Public Sub ColorReMap(ByVal map As List(Of ColorMapping))
        For Idx As Integer = 0 To CharCount - 1
            If _ChunkData.AFNT.CHARS(Idx).DEFINED = 1 Then
                Dim oldData(_ChunkData.CHAR_CHUNKS(Idx).CHARBLOCK.Length - 1) As CHAR_CHAR
                ' CHAR_CHAR is a structure, so Array.Copy copies the values, and oldData stays
                ' unchanged while the live block is edited.
                Array.Copy(_ChunkData.CHAR_CHUNKS(Idx).CHARBLOCK, oldData, _ChunkData.CHAR_CHUNKS(Idx).CHARBLOCK.Length)
                For i As Integer = 0 To _ChunkData.CHAR_CHUNKS(Idx).CHARBLOCK.Length - 1
                    For j As Integer = 0 To map.Count - 1
                        ' A mapping of any type other than ForeColor is applied to the background.
                        If map(j).ColorType = MainModule.eColorType.ForeColor Then
                            If oldData(i).FORECOLOR = map(j).FromColor Then
                                _ChunkData.CHAR_CHUNKS(Idx).CHARBLOCK(i).FORECOLOR = map(j).ToColor
                            End If
                        Else
                            If oldData(i).BACKCOLOR = map(j).FromColor Then
                                _ChunkData.CHAR_CHUNKS(Idx).CHARBLOCK(i).BACKCOLOR = map(j).ToColor
                            End If
                        End If
                    Next
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds an empty font: new chunk data with default header values, no defined characters, and
    ''' preview paths in the fonts collection folder.
    ''' </summary>
    Public Sub New()
        _Importing = True
        Try
            'Need to Create Empty AFNT Chunk & CHAR_CHUNKS
            _ChunkData = New ANSIFONT_CHUNK()
            ' This must follow creating the chunk data, because the setter reads the font ID to
            ' build the preview file names.
            PreviewFilesDirLocation = MainModule.oSettings.FontsCollectionPath
            _PreviewImagesCaching = True
        Catch ex As Exception
            Throw ex
        End Try
        _Importing = False
    End Sub
    ''' <summary>
    ''' Copies an AnsiFont into chunk form after the default constructor has set everything up. Any
    ''' exception during the copy is swallowed, so a failing source leaves the defaults or a partly
    ''' filled font.
    ''' </summary>
    Public Sub New(ByVal fnt As AnsiFont)
        Me.New()

        _Importing = True
        ' A Nothing source leaves the empty font from the default constructor.
        If fnt IsNot Nothing Then
            Dim Row As Integer
            Dim Col As Integer
            Dim ch As ScreenChar
            Dim iBlockIdx As Integer

            Try
                'Add the "MAIN" Chunk
                _ChunkData.AFNT.MAIN.ID = fnt.ID
                _ChunkData.AFNT.MAIN.NAME = fnt.Name
                _ChunkData.AFNT.MAIN.CREATEDBY = fnt.CreatedBy
                ' Dates pass through DateToStrDate to get the 15-character stored form that
                ' StrDateToDate parses back.
                _ChunkData.AFNT.MAIN.DATECREATED = ATEFont.DateToStrDate(fnt.DateCreated)
                _ChunkData.AFNT.MAIN.LASTCHANGED = ATEFont.DateToStrDate(fnt.LastChanged)

                _ChunkData.AFNT.MAIN.FONTTYPE = CByte(fnt.FontType)
                _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT = fnt.EmptyLineHeight
                _ChunkData.AFNT.MAIN.LETTERSPACING = fnt.LetterSpacing
                _ChunkData.AFNT.MAIN.LINESPACING = fnt.LineSpacing
                _ChunkData.AFNT.MAIN.SPACEWIDTH = fnt.SpaceWidth
                _ChunkData.AFNT.MAIN.BASELINEHEIGHT = fnt.BaseLineHeight
                _ChunkData.AFNT.MAIN.ALLCASE = CByte(fnt.AllCase)
                ' Booleans become the 1/0 bytes that the flag properties test for.
                _ChunkData.AFNT.MAIN.ALLOWOVERLAP = IIf(fnt.AllowOverLap, 1, 0)
                _ChunkData.AFNT.MAIN.UPPEREQLOWER = IIf(fnt.UpperEqLower, 1, 0)

                'Transfer the Characters
                If fnt.Characters IsNot Nothing Then
                    'Add the Characters
                    For i As Integer = 0 To 93
                        'AFNT Stores all 94 Chars (!-~) -> 33 - 127
                        _ChunkData.AFNT.CHARS(i) = New AFNT_CHAR
                        ' Slot i holds DOS code 33 + i, and the source is indexed by the same i,
                        ' so it must supply 94 characters.
                        _ChunkData.AFNT.CHARS(i).DOSCHAR = 33 + i
                        ' DEFINED follows the source's Defined flag; chunks are built only for
                        ' defined slots.
                        _ChunkData.AFNT.CHARS(i).DEFINED = IIf(fnt.Characters(i).Defined, 1, 0)
                        _ChunkData.AFNT.CHARS(i).MAXWIDTH = fnt.Characters(i).MaxWidth
                        _ChunkData.AFNT.CHARS(i).MAXHEIGHT = fnt.Characters(i).MaxHeight
                        'Flag the Chars as Null - AFNT Chunk will set these
                        _ChunkData.AFNT.CHARS(i).BLOCKSTART = -1
                        If _ChunkData.AFNT.CHARS(i).DEFINED = 1 Then
                            'Add the Chunks as well for each defined char
                            _ChunkData.CHAR_CHUNKS(i) = New CHAR_CHUNK(_ChunkData.AFNT.CHARS(i).MAXWIDTH, _ChunkData.AFNT.CHARS(i).MAXHEIGHT, i + 33)

                            ' Cells are copied row by row into the flat block, so iBlockIdx ends
                            ' at MAXWIDTH * MAXHEIGHT, matching the row-major layout CharItem
                            ' reads.
                            iBlockIdx = 0
                            For Row = 0 To _ChunkData.AFNT.CHARS(i).MAXHEIGHT - 1
                                For Col = 0 To _ChunkData.AFNT.CHARS(i).MAXWIDTH - 1
                                    _ChunkData.CHAR_CHUNKS(i).CHARBLOCK(iBlockIdx) = New CHAR_CHAR
                                    ' The source's character data is indexed row first, then
                                    ' column.
                                    ch = fnt.Characters(i).CharData(Row)(Col)
                                    _ChunkData.CHAR_CHUNKS(i).CHARBLOCK(iBlockIdx).CHARVALUE = ch.DosChar
                                    _ChunkData.CHAR_CHUNKS(i).CHARBLOCK(iBlockIdx).FORECOLOR = ch.ForeColor
                                    _ChunkData.CHAR_CHUNKS(i).CHARBLOCK(iBlockIdx).BACKCOLOR = ch.BackColor
                                    _ChunkData.CHAR_CHUNKS(i).CHARBLOCK(iBlockIdx).BLINKING = IIf(ch.Blink, 1, 0)
                                    _ChunkData.CHAR_CHUNKS(i).CHARBLOCK(iBlockIdx).REVERSED = IIf(ch.Reversed, 1, 0)
                                    _ChunkData.CHAR_CHUNKS(i).CHARBLOCK(iBlockIdx).UNUSED1 = 0
                                    _ChunkData.CHAR_CHUNKS(i).CHARBLOCK(iBlockIdx).UNUSED2 = 0
                                    _ChunkData.CHAR_CHUNKS(i).CHARBLOCK(iBlockIdx).UNUSED3 = 0
                                    iBlockIdx = iBlockIdx + 1
                                Next
                            Next

                            ' Smush pairs are packed in source order, vertical points first and
                            ' then horizontal ones. Nothing entries are skipped, so later pairs
                            ' move up and any tail keeps the -1/-1 defaults from the CHAR_CHUNK
                            ' constructor.
                            iBlockIdx = 0
                            If fnt.Characters(i).VSmushPoints IsNot Nothing Then
                                For j As Integer = 0 To fnt.Characters(i).VSmushPoints.Length - 1
                                    If fnt.Characters(i).VSmushPoints(j) IsNot Nothing Then
                                        _ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(iBlockIdx) = New CHAR_SMUSH
                                        _ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(iBlockIdx).FAR = fnt.Characters(i).VSmushPoints(j).far
                                        _ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(iBlockIdx).NEAR = fnt.Characters(i).VSmushPoints(j).near
                                        iBlockIdx = iBlockIdx + 1
                                    End If
                                Next
                            End If

                            If fnt.Characters(i).HSmushPoints IsNot Nothing Then
                                For j As Integer = 0 To fnt.Characters(i).HSmushPoints.Length - 1
                                    If fnt.Characters(i).HSmushPoints(j) IsNot Nothing Then
                                        _ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(iBlockIdx) = New CHAR_SMUSH
                                        _ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(iBlockIdx).FAR = fnt.Characters(i).HSmushPoints(j).far
                                        _ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(iBlockIdx).NEAR = fnt.Characters(i).HSmushPoints(j).near
                                        iBlockIdx = iBlockIdx + 1
                                    End If
                                Next
                            End If

                        Else
                            ' An undefined slot keeps no chunk, which NetSize,
                            ' UpdateCharBlockStartOffsets and toBytes treat as nothing to emit.
                            _ChunkData.CHAR_CHUNKS(i) = Nothing
                        End If
                    Next
                    RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)
                End If

            Catch ex As Exception
                'Just go with the Defaults
            End Try

        End If
        _Importing = False
    End Sub
    Public Sub New(ByVal fnt As TDFFont)
        Me.New()

        _Importing = True
        _Importing = False
    End Sub
    ''' <summary>
    ''' Converts the entry at DefaultFontIndex in the file's list.
    ''' </summary>
    Public Sub New(ByVal fnt As TDFFontFile)
        Me.New(fnt.TDFList(fnt.DefaultFontIndex))
    End Sub
    ''' <summary>
    ''' Goes through the font's AnsiFont and the AnsiFont constructor.
    ''' </summary>
    Public Sub New(ByVal fnt As FigletFont)
        Me.New(fnt.AnsiFont)
    End Sub


    ''' <summary>
    ''' Each read renders a new bitmap while holding a lock on this instance. Nothing is cached, so
    ''' the caller owns the result and has to dispose it.
    ''' </summary>
    Public Property PreviewImage() As Bitmap
        Get
            Dim ret As Bitmap = Nothing
            SyncLock Me
                ret = CreatePreviewImage()
            End SyncLock
            If ret IsNot Nothing Then
                Return ret
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Bitmap)
            Dim tempImage As Bitmap = Nothing
            If PreviewImagesCaching Then
            End If
        End Set
    End Property

    ''' <summary>
    ''' Renders a new thumbnail on every read, without the lock that PreviewImage takes.
    ''' </summary>
    Public Property SmallPreviewImage() As Bitmap
        Get
            Dim ret As Bitmap = Nothing
            ret = CreateSmallPreviewImage()
            If ret IsNot Nothing Then
                Return ret
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Bitmap)
            Dim tempImage As Bitmap = Nothing
            If PreviewImagesCaching Then
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning Me to an AnsiFont runs the widening CType operator, so a full copy is built on
    ''' every call. The grid from MediaFiles.ScreenFromFont is then encoded by Screen2ANS.
    ''' </summary>
    Public Function CreatePreviewAnsi() As Byte()
        Dim fnt As AnsiFont = Me
        Dim scr As ArrayList = MediaFiles.ScreenFromFont(fnt, False)
        Return Screen2ANS(scr)
    End Function
    ''' <summary>
    ''' Encodes a grid of screen cells (an ArrayList of rows, each indexable by column) as ANSI
    ''' bytes. It tracks the current foreground, bold and background and emits a colour sequence
    ''' only when a cell changes them. Each row ends with CR LF and trailing spaces are cut back. A
    ''' Nothing or empty grid gives an empty array.
    ''' </summary>
    Public Function Screen2ANS(ByVal scr As ArrayList) As Byte()

        If scr Is Nothing Then Return New Byte() {}
        If scr.Count = 0 Then Return New Byte() {}
        Dim xValue As Long
        Dim yValue As Long
        ' Lookup from a 0-7 colour index to the ANSI colour code, in the order the cells use:
        ' index 1 gives "34" for the foreground and "44" for the background.
        Dim sBasicColors() As String = New String() {"30", "34", "32", "36", "31", "35", "33", "37"}
        Dim sBkColors() As String = New String() {"40", "44", "42", "46", "41", "45", "43", "47"}
        Dim Art() As Byte
        Dim bOutBytePos As Integer
        ' The assumed starting state is foreground 7, background 0 and not bold, so a first cell
        ' in those colours needs no sequence.
        Dim CurFore As Integer = 7
        Dim CurBack As Integer = 0
        Dim NewAttr As Boolean
        Dim x As Integer
        Dim y As Integer
        Dim Render As Integer = 0
        Dim bNewLineOut As Boolean = False
        Dim CurBold As Integer = 0
        Dim fFore As Integer
        Dim NewBold As Integer
        Dim iLastPos As Long = 0

        ' The width is taken from the first row and used for every row, so all rows must be at
        ' least that long.
        xValue = scr(0).length
        yValue = scr.Count
        ' The buffer starts at 1001 bytes. It grows by 1000 whenever fewer than 20 bytes remain
        ' after a cell or fewer than 80 after a row, which keeps each cell's longest escape
        ' sequence inside it.
        ReDim Art(1000)
        bOutBytePos = 0
        iLastPos = 0
        Dim iSkipSpaces As Integer = 0

        For y = 0 To yValue - 1
            'first for y 
            If y = 0 Then
                ' Before the first row, a fixed escape sequence is written once.
                Art(bOutBytePos) = 27
                bOutBytePos = bOutBytePos + 1
                Art(bOutBytePos) = 91
                bOutBytePos = bOutBytePos + 1
                Art(bOutBytePos) = 50
                bOutBytePos = bOutBytePos + 1
                Art(bOutBytePos) = 50
                bOutBytePos = bOutBytePos + 1
                Art(bOutBytePos) = 53
                bOutBytePos = bOutBytePos + 1
                Art(bOutBytePos) = 68
                bOutBytePos = bOutBytePos + 1
            End If
            bNewLineOut = False
            Render = 0
            For x = 0 To xValue - 1
                'Remember the position after the last visible character
                If scr(y)(x).DosChar <> 32 And scr(y)(x).DosChar <> FntMgr.EndMarker And scr(y)(x).DosChar <> FntMgr.HardSpace Then
                    ' iLastPos records the write position of the latest visible character, and
                    ' after a colour sequence, the position just past it. The trailing-space
                    ' cut-back returns to this mark.
                    iLastPos = bOutBytePos
                End If
                'if this is at the very end of the line and only a space 
                If x = xValue - 1 And scr(y)(x).DosChar = 32 Then
                    ' When the row's last cell is a space, output is rewound to iLastPos + 1,
                    ' discarding the blanks written since, and the row ends. Render is reduced by
                    ' the same byte count.
                    Render = Render - (bOutBytePos - iLastPos)
                    bOutBytePos = iLastPos + 1
                    Exit For
                End If
                ' An end marker cell stops the row, and nothing after it is written.
                If scr(y)(x).DosChar = FntMgr.EndMarker Then
                    Exit For
                End If
                iSkipSpaces = 0
                ' iSkipSpaces is reused here as a set of change bits: 2 for foreground, 4 for bold
                ' and 8 for background. Every row after the first starts with 14, forcing a full
                ' colour sequence at column 0.
                If x = 0 And y > 0 Then
                    iSkipSpaces = 14
                Else
                    NewAttr = scr(y)(x).Blink
                    fFore = scr(y)(x).ForeColor
                    NewBold = 0
                    ' Foregrounds 8 to 15 are the bright colours: index 12 becomes foreground 4
                    ' with bold 8.
                    If fFore > 7 Then
                        fFore = fFore - 8
                        NewBold = 8
                    End If
                    If fFore <> CurFore Then
                        iSkipSpaces = iSkipSpaces + 2
                    End If
                    If NewBold <> CurBold Then
                        iSkipSpaces = iSkipSpaces + 4
                    End If

                    If scr(y)(x).BackColor <> CurBack Then
                        iSkipSpaces = iSkipSpaces + 8
                    End If
                End If
                'Ok, if we need to do a code, do it.
                If iSkipSpaces <> 0 Then
                    'What codes need to go out??
                    CurFore = scr(y)(x).ForeColor
                    ' The tracked state is updated to this cell before the sequence is written, so
                    ' the bytes written and the state that later cells are compared with agree.
                    If CurFore > 7 Then
                        CurFore = CurFore - 8
                        CurBold = 8
                    Else
                        CurBold = 0
                    End If

                    CurBack = scr(y)(x).BackColor

                    'Worse case situation, lots of changes

                    If iSkipSpaces > 9 Then
                        ' A value above 9 means the background changed together with the
                        ' foreground or bold (10, 12 or 14). The full sequence is written:
                        ' intensity, blink when set, foreground and background, closed by m.
                        ' Example: fore 12 on back 1 after 7/0 gives 2 + 4 + 8 = 14, so codes "31"
                        ' and "44" are used with bold.
                        Art(bOutBytePos) = 27
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = 91
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = IIf(CurBold <> 0, 49, 48)
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = 59
                        bOutBytePos = bOutBytePos + 1
                        If NewAttr Then
                            Art(bOutBytePos) = 53
                            bOutBytePos = bOutBytePos + 1
                            Art(bOutBytePos) = 59
                            bOutBytePos = bOutBytePos + 1
                        End If
                        Art(bOutBytePos) = Asc(Left(sBasicColors(CurFore), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc(Right(sBasicColors(CurFore), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = 59
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc(Left(sBkColors(CurBack), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc(Right(sBkColors(CurBack), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc("m")
                        bOutBytePos = bOutBytePos + 1
                        iLastPos = bOutBytePos
                    ElseIf iSkipSpaces = 8 Then
                        ' Exactly 8 means only the background changed, so only the background code
                        ' is written.
                        Art(bOutBytePos) = 27
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc("[")
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc(Left(sBkColors(CurBack), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc(Right(sBkColors(CurBack), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc("m")
                        bOutBytePos = bOutBytePos + 1
                        iLastPos = bOutBytePos
                    Else
                        ' The remaining values (2, 4 and 6) write intensity, foreground and
                        ' background; blink is not included on this path.
                        Art(bOutBytePos) = 27
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = 91
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = IIf(CurBold <> 0, 49, 48)
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = 59
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc(Left(sBasicColors(CurFore), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc(Right(sBasicColors(CurFore), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = 59
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc(Left(sBkColors(CurBack), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc(Right(sBkColors(CurBack), 1))
                        bOutBytePos = bOutBytePos + 1
                        Art(bOutBytePos) = Asc("m")
                        bOutBytePos = bOutBytePos + 1
                        iLastPos = bOutBytePos
                    End If
                End If
                If scr(y)(x).DosChar <> FntMgr.HardSpace Then
                    ' For a space, NumSpaces measures the run. A run longer than xValue - 1 cells
                    ' becomes a cursor-forward sequence with the count in decimal, and x jumps
                    ' past the run; otherwise the single cell is written.
                    If (scr(y)(x).DosChar = 32) Or (scr(y)(x).DosChar = FntMgr.EndMarker) Then
                        'If this is a space OR an Empty Char - check for bulk spaces
                        iSkipSpaces = NumSpaces(scr, x, y, xValue)
                        If iSkipSpaces > xValue - 1 Then
                            Art(bOutBytePos) = 27
                            bOutBytePos = bOutBytePos + 1
                            Art(bOutBytePos) = Asc("[")
                            bOutBytePos = bOutBytePos + 1
                            For j As Integer = 1 To iSkipSpaces.ToString.Length
                                Art(bOutBytePos) = Asc(Mid(iSkipSpaces.ToString, j, 1))
                                bOutBytePos = bOutBytePos + 1
                            Next
                            Art(bOutBytePos) = Asc("C")
                            bOutBytePos = bOutBytePos + 1
                            x = x + (iSkipSpaces - 1)
                            iLastPos = bOutBytePos
                        Else
                            Art(bOutBytePos) = scr(y)(x).DosChar
                            bOutBytePos = bOutBytePos + 1
                        End If
                    Else
                        Art(bOutBytePos) = scr(y)(x).DosChar
                        bOutBytePos = bOutBytePos + 1
                    End If
                Else
                    ' Hard spaces are written as ordinary spaces. They do not count as visible for
                    ' the trailing-space cut-back.
                    Art(bOutBytePos) = Asc(" ")
                    bOutBytePos = bOutBytePos + 1
                End If
                ' From column 79 on, a save-cursor sequence is written and x is pinned at 79 so
                ' the loop ends. bNewLineOut then makes the row close with a restore-cursor
                ' sequence after CR LF.
                If x >= 79 Then 'This is a safe net, breaks lines prior to end of buffer 
                    Art(bOutBytePos) = 27
                    bOutBytePos = bOutBytePos + 1
                    Art(bOutBytePos) = Asc("[")
                    bOutBytePos = bOutBytePos + 1
                    Art(bOutBytePos) = Asc("s")
                    bOutBytePos = bOutBytePos + 1
                    x = 79
                    bNewLineOut = True
                End If
                Render = Render + 1
                If bOutBytePos > UBound(Art) - 20 Then
                    ReDim Preserve Art(UBound(Art) + 1000)
                End If
            Next
            ' Every row ends with CR LF, the last one included.
            Art(bOutBytePos) = 13
            bOutBytePos = bOutBytePos + 1
            Art(bOutBytePos) = 10
            bOutBytePos = bOutBytePos + 1
            If bNewLineOut = True Then
                Art(bOutBytePos) = 27
                bOutBytePos = bOutBytePos + 1
                Art(bOutBytePos) = Asc("[")
                bOutBytePos = bOutBytePos + 1
                Art(bOutBytePos) = Asc("u")
                bOutBytePos = bOutBytePos + 1
            End If
            ' Resetting the mark here means the trailing-space cut-back never reaches into an
            ' earlier row.
            iLastPos = bOutBytePos
            If bOutBytePos > UBound(Art) - 80 Then
                ReDim Preserve Art(UBound(Art) + 1000)
            End If
        Next
        ' The buffer is cut down to end at bOutBytePos before it is returned.
        ReDim Preserve Art(bOutBytePos)
        Return Art
    End Function
    ''' <summary>
    ''' Counts the run of spaces or end markers starting at xOffset, counting that cell as 1 and
    ''' stopping at the first other cell. The last column is never examined: with ColsUsed 10 and
    ''' cells 5 to 9 all spaces, the result is 4.
    ''' </summary>
    Private Function NumSpaces(ByVal scr As ArrayList, ByVal xOffset As Integer, ByVal yOffset As Integer, ByVal ColsUsed As Integer) As Integer
        Dim SpaceCount As Integer = 1
        'space count
        Dim Done As Boolean = False
        Dim tx As Integer = xOffset
        While Not Done
            If (ColsUsed - 1 > (tx + 1)) Then
                tx = tx + 1
                If scr(yOffset)(tx).DosChar = 32 Or scr(yOffset)(tx).DosChar = FntMgr.EndMarker Then
                    SpaceCount = SpaceCount + 1
                Else
                    Done = True
                End If
            Else
                Done = True
            End If
        End While

        Return SpaceCount
    End Function

    ''' <summary>
    ''' Renders the full preview: the font is copied to an AnsiFont, laid out as a grid, and turned
    ''' into an image by oFntMgr.ScreenToImage. The image is cloned and the original disposed, so
    ''' the caller receives a bitmap it alone holds.
    ''' </summary>
    Public Function CreatePreviewImage(Optional ByVal sOutFileName As String = "") As Bitmap
        Dim ret As Bitmap = Nothing
        Dim fnt As AnsiFont = Me
        Dim scr As ArrayList = MediaFiles.ScreenFromFont(fnt, False)

        ret = CType(MainModule.oFntMgr.ScreenToImage(scr, 0, -1, False, Nothing, Nothing), Bitmap)
        fnt = Nothing
        scr.Clear()
        scr = Nothing

        If ret IsNot Nothing Then
            Dim img As Bitmap = DirectCast(ret.Clone(), Bitmap)
            ret.Dispose()
            Return img
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds a thumbnail from the characters GetPreviewCharacters picks, resized to 480 by 60. The
    ''' full-size render is disposed unless ResizeImage handed back that same object.
    ''' </summary>
    Public Function CreateSmallPreviewImage(Optional ByVal sOutFileName As String = "") As Bitmap
        Dim ret As Bitmap = Nothing
        Dim ImageChars As Byte() = GetPreviewCharacters()
        Dim fnt As AnsiFont = Me
        Dim TempImage As Bitmap
        Dim scr As ArrayList = MediaFiles.ScreenFromFont(fnt, ImageChars)
        ret = CType(MainModule.oFntMgr.ScreenToImage(scr, 0, -1, False, Nothing, Nothing), Bitmap)
        TempImage = CType(MediaFiles.ResizeImage(ret, CType(New Point(480, 60), Size), True), Bitmap)
        If ret IsNot Nothing AndAlso ret IsNot TempImage Then ret.Dispose()
        If TempImage IsNot Nothing Then
            Return TempImage
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Picks 12 sample characters for the thumbnail. The default is both cases of A, B, C, X, Y and
    ''' Z. A font whose case flags fold upper and lower together gets six letters in its case plus
    ''' 1, 2, 3, !, ? and backslash. Any undefined pick is then replaced.
    ''' </summary>
    Public Function GetPreviewCharacters() As Byte()
        Dim ImageChars As Byte() = {AscW("A"), AscW("a"), AscW("B"), AscW("b"), AscW("C"), AscW("c"), AscW("X"), AscW("x"), AscW("Y"), AscW("y"), AscW("Z"), AscW("z")}

        'Changed to only plot Defined Characters
        If ChunkData.AFNT.MAIN.UPPEREQLOWER = 1 Then
            'Convert the ImageChars to the Same Case (Uppercase/Lowercase)
            Select Case ChunkData.AFNT.MAIN.ALLCASE
                ' A case value other than these two keeps the mixed-case list.
                Case eLetterCase.UpperCase
                    ImageChars = {AscW("A"), AscW("B"), AscW("C"), AscW("X"), AscW("Y"), AscW("Z"), AscW("1"), AscW("2"), AscW("3"), AscW("!"), AscW("?"), AscW("\")}
                Case eLetterCase.LowerCase
                    ImageChars = {AscW("a"), AscW("b"), AscW("c"), AscW("x"), AscW("y"), AscW("z"), AscW("1"), AscW("2"), AscW("3"), AscW("!"), AscW("?"), AscW("\")}
            End Select

        End If

        For i As Integer = 0 To ImageChars.Length - 1
            ' Every listed entry is a DOS code of 33 or more, so subtracting 33 gives its slot.
            If ChunkData.AFNT.CHARS(ImageChars(i) - 33).DEFINED = 0 Then
                'Fail Safe - Get the First Defined Character
                Dim RplVal As Byte = Asc(" ")
                ' The replacement is the lowest defined code not already in the list, checked
                ' against the list as edited so far, so two undefined picks never get the same
                ' substitute. Example: if b and c are undefined and ! and # are the first defined
                ' codes, b becomes ! and c becomes #.
                For j As Integer = 0 To 93
                    If ChunkData.AFNT.CHARS(j).DEFINED = 1 Then
                        'verify the Character Isn't already listed
                        Dim found As Boolean = False
                        For k As Integer = 0 To ImageChars.Length - 1
                            If ImageChars(k) = j + 33 Then
                                found = True
                                Exit For
                            End If
                        Next
                        If Not found Then
                            RplVal = j + 33
                            Exit For
                        End If
                    End If
                Next
                If RplVal <> Asc(" ") Then
                    ImageChars(i) = RplVal
                End If
            End If
        Next
        Return ImageChars
    End Function

    ''' <summary>
    ''' Returns the defined characters as a string in slot order, one character per DOS code through
    ''' Chr. The result is empty when there is no chunk data.
    ''' </summary>
    Public Function CharList() As String
        Dim tChars As String = ""
        If _ChunkData IsNot Nothing Then
            For idx As Integer = 0 To _ChunkData.AFNT.CHARS.Count - 1
                If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
                    tChars += Chr(_ChunkData.AFNT.CHARS(idx).DOSCHAR)
                End If
            Next
        End If
        Return tChars
    End Function

    ''' <summary>
    ''' Builds a new AnsiFont from the chunk data. For each defined slot with a chunk, the first
    ''' MaxWidth smush pairs become VSmushPoints and the next MaxHeight become HSmushPoints. Cells
    ''' are then read row-major into CharData(row)(col). A defined slot without a chunk keeps only
    ''' its freshly initialised storage.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal f As ATEFont) As AnsiFont
        If f Is Nothing Then
            Return Nothing
        End If
        Dim ret As New AnsiFont
        ret.Name = f.ChunkData.AFNT.MAIN.NAME
        ret.CreatedBy = f.ChunkData.AFNT.MAIN.CREATEDBY
        ret.DateCreated = StrDateToDate(f.ChunkData.AFNT.MAIN.DATECREATED)
        ret.LastChanged = StrDateToDate(f.ChunkData.AFNT.MAIN.LASTCHANGED)
        ret.LetterSpacing = f.ChunkData.AFNT.MAIN.LETTERSPACING
        ret.LineSpacing = f.ChunkData.AFNT.MAIN.LINESPACING
        ret.UpperEqLower = IIf(f.ChunkData.AFNT.MAIN.UPPEREQLOWER = 1, True, False)
        ret.SpaceWidth = f.ChunkData.AFNT.MAIN.SPACEWIDTH
        ret.SetID(f.ChunkData.AFNT.MAIN.ID)
        ret.FontType = CType(f.ChunkData.AFNT.MAIN.FONTTYPE, eAnsiFontTypes)
        ret.EmptyLineHeight = f.ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT
        ret.BaseLineHeight = f.ChunkData.AFNT.MAIN.BASELINEHEIGHT
        ret.AllowOverLap = IIf(f.ChunkData.AFNT.MAIN.ALLOWOVERLAP = 1, True, False)
        ret.AllCase = CType(f.ChunkData.AFNT.MAIN.ALLCASE, eLetterCase)

        'Save the Fonts
        ret.ListThumbImage = Nothing
        ' The loop reads and writes 94 characters, so the new AnsiFont's Characters must hold at
        ' least that many.
        For fi As Integer = 0 To 93
            'Handle the AFNT_CHAR Block
            ret.Characters(fi).MaxHeight = f.ChunkData.AFNT.CHARS(fi).MAXHEIGHT
            ret.Characters(fi).MaxWidth = f.ChunkData.AFNT.CHARS(fi).MAXWIDTH
            ret.Characters(fi).Defined = IIf(f.ChunkData.AFNT.CHARS(fi).DEFINED = 1, True, False)
            If ret.Characters(fi).Defined Then

                'Allocate the Storage Arrays
                ret.Characters(fi).Initialize(ret.Characters(fi).MaxWidth, ret.Characters(fi).MaxHeight)

                'Transfer the Character Data
                If f.ChunkData.CHAR_CHUNKS(fi) IsNot Nothing Then

                    'Get the Smush Points
                    Dim bIdx As Integer = 0
                    ' SMUSHBLOCK must hold at least MaxWidth + MaxHeight pairs, which the
                    ' CHAR_CHUNK constructor guarantees for matching dimensions.
                    For j As Integer = 0 To ret.Characters(fi).MaxWidth - 1
                        ret.Characters(fi).VSmushPoints(j) = New SmushPoint(f.ChunkData.CHAR_CHUNKS(fi).SMUSHBLOCK(bIdx).NEAR, _
                                                                            f.ChunkData.CHAR_CHUNKS(fi).SMUSHBLOCK(bIdx).FAR)
                        bIdx += 1
                    Next
                    For j As Integer = 0 To ret.Characters(fi).MaxHeight - 1
                        ret.Characters(fi).HSmushPoints(j) = New SmushPoint(f.ChunkData.CHAR_CHUNKS(fi).SMUSHBLOCK(bIdx).NEAR, _
                                                                            f.ChunkData.CHAR_CHUNKS(fi).SMUSHBLOCK(bIdx).FAR)
                        bIdx += 1
                    Next

                    'Get the Char Block Data
                    bIdx = 0
                    For j As Integer = 0 To ret.Characters(fi).MaxHeight - 1
                        For k As Integer = 0 To ret.Characters(fi).MaxWidth - 1
                            ret.Characters(fi).CharData(j)(k) = New ScreenChar(f.ChunkData.CHAR_CHUNKS(fi).CHARBLOCK(bIdx).CHARVALUE, _
                                                                               f.ChunkData.CHAR_CHUNKS(fi).CHARBLOCK(bIdx).FORECOLOR, _
                                                                               f.ChunkData.CHAR_CHUNKS(fi).CHARBLOCK(bIdx).BACKCOLOR, _
                                                                               IIf(f.ChunkData.CHAR_CHUNKS(fi).CHARBLOCK(bIdx).BLINKING = 1, True, False), _
                                                                               IIf(f.ChunkData.CHAR_CHUNKS(fi).CHARBLOCK(bIdx).REVERSED = 1, True, False))
                            bIdx += 1
                        Next
                    Next

                End If
            End If

        Next
        Return ret
    End Operator
    ''' <summary>
    ''' Goes through the AnsiFont conversion first, then the TDFFont constructor that takes an
    ''' AnsiFont.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal f As ATEFont) As TDFFont
        Return New TDFFont(CType(f, AnsiFont))
    End Operator
    ''' <summary>
    ''' Each narrowing conversion builds a new ATEFont through the matching constructor, copying the
    ''' data rather than wrapping it.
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

    Public ReadOnly Property Importing() As Boolean
        Get
            Return _Importing
        End Get
    End Property

    ''' <summary>
    ''' Loads an ATEF file into this font and returns whether it succeeded. The expected layout is
    ''' an optional ID3 tag, then FORM and its size, ANSIFONT and its size, AFNT with size 896 and
    ''' its body, then CHAR chunks. Any failure gives False, including the InvalidDataException from
    ''' ReadCHARChunks.
    ''' </summary>
    Public Function ReadFontFile(sFile As String) As Boolean
        ' Refuses to start while another load on this instance is in progress.
        If _Importing Then Return False
        Dim tFORMSize As Long = 0
        Dim tANSIFONTSize As Long = 0
        Dim tAFNTSize As Long = 0
        Dim Success As Boolean = False
        Dim obin As BinFileReader = Nothing

        Try
            obin = New BinFileReader(sFile)
            ' A reader that cannot be created or loaded ends in False before any parsing.
            If Not obin.ReadFile(-1) Then
                _Importing = False
                Return False
            End If
        Catch ex As Exception
            _Importing = False
            Return False
        End Try
        Try
            If obin IsNot Nothing Then
                ' A valid file is always larger than 900 bytes, since the AFNT chunk alone is 904
                ' bytes with its header.
                If obin.FileSize > 900 Then
                    obin.SetPosition(0)
                    Dim id3Size As Integer = 0
                    Dim ChunkLabel As String = obin.ReadFixLenString(sFORM.Length)
                    ' An ID3 block in front, as WriteFontFile produces, is passed over: two bytes
                    ' are skipped and the four-byte 7-bit size is decoded. That size plus its
                    ' 10-byte header becomes id3Size.
                    If ChunkLabel = "ID3" & Chr(3) Then
                        obin.ReadByte()
                        obin.ReadByte()
                        Dim sb() As Byte = obin.ReadBytes(4)
                        Dim cs As Integer = Convert7BitEncodedToInt32(sb)
                        obin.Seek(cs)
                        id3Size = cs + 10 'Default Header Size is 10 bytes
                        ChunkLabel = obin.ReadFixLenString(sFORM.Length)
                    End If
                    If ChunkLabel = sFORM Then
                        tFORMSize = obin.ReadDWordBE()
                        ' The FORM size must account for the whole file: FileSize = FORM size + 4
                        ' label bytes + 4 size bytes + id3Size. A truncated or padded file fails
                        ' here.
                        If obin.FileSize = tFORMSize + sFORM.Length + 4 + id3Size Then
                            If obin.ReadFixLenString(sANSIFONT.Length) = sANSIFONT Then
                                ' The ANSIFONT size is read only to move past it; it is not
                                ' checked.
                                tANSIFONTSize = obin.ReadDWordBE()
                                If obin.ReadFixLenString(sAFNT.Length) = sAFNT Then
                                    tAFNTSize = obin.ReadDWordBE()
                                    If tAFNTSize = ATEFont.AFNTSize Then
                                        ' _Importing is raised only once every header matches, and
                                        ' it is cleared on every exit path below.
                                        _Importing = True
                                        ReadAFNTChunk(obin)
                                        Success = True
                                    End If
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
        Return Success
    End Function
    ''' <summary>
    ''' Reads the 144-byte header in field order (strings of 32, 25, 35, 15 and 15 characters, nine
    ''' single bytes, 13 filler), then the 94 entries of 8 bytes. CHAR chunks are read only if some
    ''' entry is defined and has a non-negative BLOCKSTART; otherwise completion is signalled at
    ''' once.
    ''' </summary>
    Private Sub ReadAFNTChunk(ByRef obin As BinFileReader)
        'Fill this with AFNT INFO
        Dim iCharCount As Integer = 0
        If _ChunkData.AFNT.MAIN.NAME <> "" Then
            _ChunkData = New ANSIFONT_CHUNK
        End If
        _ChunkData.AFNT.MAIN.ID = obin.ReadFixLenString(32)
        _ChunkData.AFNT.MAIN.NAME = obin.ReadFixLenString(25)
        _ChunkData.AFNT.MAIN.CREATEDBY = obin.ReadFixLenString(35)
        _ChunkData.AFNT.MAIN.DATECREATED = obin.ReadFixLenString(15)
        _ChunkData.AFNT.MAIN.LASTCHANGED = obin.ReadFixLenString(15)
        ' The single-byte fields come in the order AFNT_MAIN.toBytes writes them, at offsets 122
        ' to 130.
        _ChunkData.AFNT.MAIN.FONTTYPE = obin.ReadByte()
        _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT = obin.ReadByte()
        _ChunkData.AFNT.MAIN.LETTERSPACING = obin.ReadByte()
        _ChunkData.AFNT.MAIN.LINESPACING = obin.ReadByte()
        _ChunkData.AFNT.MAIN.SPACEWIDTH = obin.ReadByte()
        _ChunkData.AFNT.MAIN.BASELINEHEIGHT = obin.ReadByte()
        _ChunkData.AFNT.MAIN.ALLCASE = obin.ReadByte()
        _ChunkData.AFNT.MAIN.ALLOWOVERLAP = obin.ReadByte()
        _ChunkData.AFNT.MAIN.UPPEREQLOWER = obin.ReadByte()
        ' The filler is read only to advance the position and is then discarded.
        Dim FillData As String = obin.ReadFixLenString(13)
        For CharsLoop As Integer = 0 To 93
            _ChunkData.AFNT.CHARS(CharsLoop) = New AFNT_CHAR
            ' Each entry holds the code, the defined flag, the width, the height, then a 4-byte
            ' offset.
            _ChunkData.AFNT.CHARS(CharsLoop).DOSCHAR = obin.ReadByte
            _ChunkData.AFNT.CHARS(CharsLoop).DEFINED = obin.ReadByte
            _ChunkData.AFNT.CHARS(CharsLoop).MAXWIDTH = obin.ReadByte
            _ChunkData.AFNT.CHARS(CharsLoop).MAXHEIGHT = obin.ReadByte
            ' BLOCKSTART is a signed big-endian 32-bit value, where -1 means no block.
            _ChunkData.AFNT.CHARS(CharsLoop).BLOCKSTART = obin.ReadSignedInt32BE
            If _ChunkData.AFNT.CHARS(CharsLoop).DEFINED = 1 And _ChunkData.AFNT.CHARS(CharsLoop).BLOCKSTART > -1 Then
                iCharCount = iCharCount + 1
            End If
        Next
        'See if we need to read in Char Chunks
        If iCharCount > 0 Then
            ' FontDataCreationCompleted follows only if every CHAR chunk reads cleanly.
            ReadCHARChunks(obin)
        Else
            RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Reads CHAR chunks until the next four-byte label is not CHAR. Each chunk's DOS code must
    ''' name a defined slot, and its size must equal CH * CW * 8 + (CH + CW) * 8 + 1. The first
    ''' mismatch, or any exception, stops reading and raises InvalidDataException.
    ''' </summary>
    Private Sub ReadCHARChunks(ByRef oBin As BinFileReader)
        ' The first label is read before the loop, and each pass reads the next label at its end.
        Dim sRead As String = oBin.ReadFixLenString(4)
        Dim iChar As Byte = 0
        Dim iCHUNKSIZE As Long = 0
        Dim ReadError As Boolean = False
        Dim CW As Byte = 0
        Dim CH As Byte = 0

        Try
            Do While sRead = sCHAR And Not ReadError
                'Read the CHAR data
                iCHUNKSIZE = oBin.ReadDWordBE
                ' A code below 33 or above 126 indexes outside the 94 slots. The exception that
                ' follows is caught as a read error.
                iChar = oBin.ReadByte
                'Verify the DOSChar is Defined
                If _ChunkData.AFNT.CHARS(iChar - 33).DEFINED = 1 Then
                    'Verify the ChunkData is Valid
                    CW = _ChunkData.AFNT.CHARS(iChar - 33).MAXWIDTH
                    CH = _ChunkData.AFNT.CHARS(iChar - 33).MAXHEIGHT
                    ' Example: a character 3 wide and 2 high needs 6 * 8 + 5 * 8 + 1 = 89 bytes:
                    ' its code, six cells and five smush pairs.
                    If (CLng(CH) * CLng(CW) * 8 + (CLng(CH) + CLng(CW)) * 8 + 1) = iCHUNKSIZE Then

                        ' The chunk is built with the width and height from the AFNT entry, which
                        ' fixes the block sizes filled below.
                        _ChunkData.CHAR_CHUNKS(iChar - 33) = New CHAR_CHUNK(CW, CH, iChar)

                        Dim bIdx As Integer = 0
                        For j As Integer = 0 To CH - 1
                            For i As Integer = 0 To CW - 1
                                _ChunkData.CHAR_CHUNKS(iChar - 33).CHARBLOCK(bIdx) = New CHAR_CHAR
                                _ChunkData.CHAR_CHUNKS(iChar - 33).CHARBLOCK(bIdx).CHARVALUE = oBin.ReadByte
                                _ChunkData.CHAR_CHUNKS(iChar - 33).CHARBLOCK(bIdx).FORECOLOR = oBin.ReadByte
                                _ChunkData.CHAR_CHUNKS(iChar - 33).CHARBLOCK(bIdx).BACKCOLOR = oBin.ReadByte
                                _ChunkData.CHAR_CHUNKS(iChar - 33).CHARBLOCK(bIdx).BLINKING = oBin.ReadByte
                                _ChunkData.CHAR_CHUNKS(iChar - 33).CHARBLOCK(bIdx).REVERSED = oBin.ReadByte
                                _ChunkData.CHAR_CHUNKS(iChar - 33).CHARBLOCK(bIdx).UNUSED1 = oBin.ReadByte
                                _ChunkData.CHAR_CHUNKS(iChar - 33).CHARBLOCK(bIdx).UNUSED2 = oBin.ReadByte
                                _ChunkData.CHAR_CHUNKS(iChar - 33).CHARBLOCK(bIdx).UNUSED3 = oBin.ReadByte
                                bIdx += 1
                            Next
                        Next
                        ' The file holds the CH pairs first and then the CW pairs, and they are
                        ' stored in that order from SMUSHBLOCK(0).
                        bIdx = 0
                        For i As Integer = 0 To CH - 1
                            _ChunkData.CHAR_CHUNKS(iChar - 33).SMUSHBLOCK(bIdx) = New CHAR_SMUSH
                            _ChunkData.CHAR_CHUNKS(iChar - 33).SMUSHBLOCK(bIdx).NEAR = oBin.ReadSignedInt32BE
                            _ChunkData.CHAR_CHUNKS(iChar - 33).SMUSHBLOCK(bIdx).FAR = oBin.ReadSignedInt32BE
                            bIdx += 1
                        Next
                        For i As Integer = 0 To CW - 1
                            _ChunkData.CHAR_CHUNKS(iChar - 33).SMUSHBLOCK(bIdx) = New CHAR_SMUSH
                            _ChunkData.CHAR_CHUNKS(iChar - 33).SMUSHBLOCK(bIdx).NEAR = oBin.ReadSignedInt32BE
                            _ChunkData.CHAR_CHUNKS(iChar - 33).SMUSHBLOCK(bIdx).FAR = oBin.ReadSignedInt32BE
                            bIdx += 1
                        Next

                    Else
                        'ChunkData is invalid
                        'Flag Read Error and EXIT
                        ReadError = True
                    End If
                Else
                    'Error Char is not Defined
                    'Flag Read Error and EXIT
                    ReadError = True
                End If

                'Read in the next Chunk ID Value
                sRead = oBin.ReadFixLenString(4)
            Loop
        Catch ex As Exception
            ' Any exception, such as reading past the end or an out-of-range slot, counts as a
            ' read error.
            ReadError = True
        End Try
        If Not ReadError Then
            RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)
        Else
            ' The exception reaches ReadFontFile, which turns it into False. Chunks read before
            ' the error stay in the chunk data.
            Throw New IO.InvalidDataException("Invalid CHAR chunk data.")
        End If
    End Sub

    ''' <summary>
    ''' Writes the font to sFile: the ID3 tag bytes first, then FORM, its size and the ANSIFONT
    ''' chunk. Smush points are recalculated and LASTCHANGED set to now before the sizes are taken.
    ''' With an empty path nothing is written, but LASTCHANGED still changes and FontSaved is still
    ''' raised.
    ''' </summary>
    Public Sub WriteFontFile(ByVal sFile As String)
        Dim size As Long
        Dim data() As Byte
        Dim tSize As Long
        Dim bChunkData() As Byte

        Try
            ' Smush pairs are rebuilt from the cells so the file holds current values; with
            ' overlap off they all become -1. Errors here are ignored and the write goes on.
            RecalcAllSmushPoints()
        Catch ex As Exception

        End Try

        'Update the LastChanged Date
        ChunkData.AFNT.MAIN.LASTCHANGED = DateToStrDate(Now)

        'get the full Chunk Size
        size = _ChunkData.GrossSize()

        'Combine all the elements into a byte array for writing..

        'Build the Data Array
        ReDim data(size + 8 - 1)
        ' Example: one defined 3x2 character gives a chunk of 89 + 8 = 97 bytes, NetSize 904 + 97
        ' = 1001, GrossSize 1013, and a data array of 1013 + 8 = 1021 bytes.
        tSize = 0

        'first update the Data Array from Storage Object
        'FORM               - 4
        UpdateByteArray(data, bFORM, tSize)
        tSize += 4
        'FORM Chunk Size   -4
        UpdateByteArray(data, ConvertDWordToByteBE(size), tSize)

        ' The FORM size written is the ANSIFONT chunk's gross size, which is what ReadFontFile
        ' compares against the file length.
        tSize += 4
        'Gather the ANSIFONT Chunk 
        bChunkData = _ChunkData.toBytes

        'Update with the ANSIFONT Chunk 
        UpdateByteArray(data, bChunkData, tSize)

        tSize += bChunkData.Length

        'now write the merged array to the file
        If sFile <> "" Then
            Try
                ' The tag goes in front of the FORM data, and ReadFontFile skips it by its ID3
                ' label.
                Dim fdata As Byte() = MergeByteArrays(GenerateID3Tags, data)

                IO.File.WriteAllBytes(sFile, fdata)
            Catch ex As IO.IOException
                Throw ex
            Catch ex As Exception
                Throw
            End Try
        End If
        RaiseEvent FontSaved(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Builds an ID3 tag holding the trimmed name as a TIT2 frame and, when the trimmed author is
    ''' not empty, the author as a TPE2 frame. Each frame takes 11 bytes plus its text: 4 label, 4
    ''' size and 3 zero bytes. Example: the name "Block" with no author gives a 16-byte frame and a
    ''' 26-byte tag.
    ''' </summary>
    Public Function GenerateID3Tags() As Byte()
        Dim Pos As Integer = 0
        Dim Id3Header() As Byte = {73, 68, 51, 3, 0, 0}
        Dim Title() As Byte = {AscW("T"), AscW("I"), AscW("T"), AscW("2")}
        Dim Artist() As Byte = {AscW("T"), AscW("P"), AscW("E"), AscW("2")}
        Dim FlagByte() As Byte = {0, 0, 0}
        Dim ID3TagData() As Byte

        ' Lengths are taken after trimming, matching the text that is actually written.
        Dim NameLen As Integer = ChunkData.AFNT.MAIN.NAME.Trim.Length
        Dim ArtistLen As Integer = ChunkData.AFNT.MAIN.CREATEDBY.Trim.Length
        Dim TotalTitleSize As Integer = 11 + NameLen
        ' With no author, the TPE2 frame is left out entirely.
        Dim TotalArtistSize As Integer = IIf(ArtistLen = 0, 0, 11 + ArtistLen)
        ' The 10 extra bytes are the six fixed header bytes plus the encoded total. These sizes
        ' hold only while the 7-bit encoder returns four bytes, which the reader's four-byte read
        ' also expects.
        Dim ID3TagSize As Integer = 10 + TotalTitleSize + TotalArtistSize
        Dim TmpBuff() As Byte
        Dim TextBuff() As Byte

        ReDim ID3TagData(ID3TagSize - 1)

        UpdateByteArray(ID3TagData, Id3Header, Pos)
        Pos = Pos + Id3Header.Length
        ' The header's size counts the frames only, not the 10 header bytes.
        TmpBuff = ConvertInt64To7BitEncoded(TotalTitleSize + TotalArtistSize)
        UpdateByteArray(ID3TagData, TmpBuff, Pos)
        Pos = Pos + TmpBuff.Length

        'Build the Title Headers
        Dim ASCII As New System.Text.ASCIIEncoding()
        ' ASCII encoding yields one byte per character, so the text length matches the NameLen
        ' used in the size.
        TextBuff = ASCII.GetBytes(ChunkData.AFNT.MAIN.NAME.Trim)
        TmpBuff = ConvertInt64To7BitEncoded(TextBuff.Length + 1L)
        UpdateByteArray(ID3TagData, Title, Pos)
        Pos = Pos + Title.Length
        UpdateByteArray(ID3TagData, TmpBuff, Pos)
        Pos = Pos + TmpBuff.Length
        UpdateByteArray(ID3TagData, FlagByte, Pos)
        Pos = Pos + FlagByte.Length
        UpdateByteArray(ID3TagData, TextBuff, Pos)
        Pos = Pos + TextBuff.Length

        If ArtistLen > 0 Then
            'Build the Artist Headers
            TextBuff = ASCII.GetBytes(ChunkData.AFNT.MAIN.CREATEDBY.Trim)
            TmpBuff = ConvertInt64To7BitEncoded(TextBuff.Length + 1L)
            UpdateByteArray(ID3TagData, Artist, Pos)
            Pos = Pos + Artist.Length
            UpdateByteArray(ID3TagData, TmpBuff, Pos)
            Pos = Pos + TmpBuff.Length
            UpdateByteArray(ID3TagData, FlagByte, Pos)
            Pos = Pos + FlagByte.Length
            UpdateByteArray(ID3TagData, TextBuff, Pos)
            Pos = Pos + TextBuff.Length
        End If

        Return ID3TagData
    End Function
    ''' <summary>
    ''' Makes chunk storage match the DEFINED flags: a defined slot without a chunk gets an empty
    ''' one sized from MAXWIDTH and MAXHEIGHT, and an undefined slot loses its chunk. Existing
    ''' chunks keep their old size. With no defined slot at all, nothing is changed.
    ''' </summary>
    Public Sub InitializeCharBlocks()
        Dim CharCount As Byte = DefinedCharsCount()
        If CharCount > 0 Then
            For i0 As Integer = 0 To _ChunkData.AFNT.CHARS.Length - 1
                If _ChunkData.AFNT.CHARS(i0).DEFINED = 1 Then
                    If _ChunkData.CHAR_CHUNKS(i0) Is Nothing Then
                        'Create a new character chunk
                        _ChunkData.CHAR_CHUNKS(i0) = New CHAR_CHUNK(_ChunkData.AFNT.CHARS(i0).MAXWIDTH, _
                                                                _ChunkData.AFNT.CHARS(i0).MAXHEIGHT, _
                                                                33 + i0)
                    End If
                Else
                    _ChunkData.CHAR_CHUNKS(i0) = Nothing
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Parses the fixed YYYYMMDD-HHNNSS form by position: characters 1-4 are the year, 5-6 month,
    ''' 7-8 day, 10-11 hour, 12-13 minute and the last two seconds. Position 9 is skipped. Any
    ''' failure, including an impossible date, becomes an ArgumentException.
    ''' </summary>
    Public Shared Function StrDateToDate(ByVal strDate As String) As DateTime
        Dim ret As Date = DateTime.Now
        Try
            ret = New DateTime(CInt(Left(strDate, 4)), CInt(Mid(strDate, 5, 2)), CInt(Mid(strDate, 7, 2)), CInt(Mid(strDate, 10, 2)), CInt(Mid(strDate, 12, 2)), CInt(Right(strDate, 2)))
        Catch ex As Exception
            Throw New ArgumentException("String Date Value (" & strDate & ") is invalid (YYYYMMDD-HHNNSS).")
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Produces the same form. The year is not padded, so only four-digit years give the full 15
    ''' characters.
    ''' </summary>
    Public Shared Function DateToStrDate(ByVal dDate As DateTime) As String
        Dim ret As String = ""

        Try
            ret = dDate.Year.ToString & _
                  dDate.Month.ToString.PadLeft(2, "0"c) & _
                  dDate.Day.ToString.PadLeft(2, "0"c) & _
                  "-" & _
                  dDate.Hour.ToString.PadLeft(2, "0"c) & _
                  dDate.Minute.ToString.PadLeft(2, "0"c) & _
                  dDate.Second.ToString.PadLeft(2, "0"c)
        Catch ex As Exception
            Throw New ArgumentException("Invalid Date Value (" & dDate.ToString & ") cannot be converted to String.")
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Extracts a file through the Windows shell into a new randomly named folder under the temp
    ''' path and returns the path of the first extracted file. A file not named .ZIP is first copied
    ''' there with .ZIP appended. If anything fails, the original path is returned unchanged.
    ''' </summary>
    Public Shared Function UnZipOnly(ByVal f As IO.FileInfo) As String
        Dim ret As String = f.FullName
        Dim newfn As String = f.FullName
        '1)  Make a tmp Dir w/ the fn
        '2)  unzip the file INTO the tmpdir as a Directory Copy
        '3)  Return the FileName
        Dim diTmp As IO.DirectoryInfo
        Dim myZipFile As Shell32.Folder
        Dim myFolder As Shell32.Folder
        Dim shell As Shell32.Shell
        Dim clsidShell As Type
        Dim tdir As String
        Try
            ' The shell object is created from a fixed class ID and cast to Shell32.Shell.
            clsidShell = Type.GetTypeFromCLSID(New Guid("13709620-C279-11CE-A49E-444553540000"))
            shell = DirectCast(Activator.CreateInstance(clsidShell), Shell32.Shell)

            ' A random name keeps each call in a folder of its own.
            tdir = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)
            IO.Directory.CreateDirectory(tdir)

            'If its not ZIPPED then copy it to the Temp Dir with a ZIP extension
            If f.Extension.ToUpper <> ".ZIP" Then
                newfn = IO.Path.Combine(tdir, f.Name & ".ZIP")
                f.CopyTo(newfn)
            End If

            ' NameSpace opens the folder and the archive as shell folders, and CopyHere copies the
            ' archive's items into the folder.
            myFolder = shell.NameSpace(tdir)
            myZipFile = shell.NameSpace(newfn)

            'UnZip FILE unto the TMP DIR
            myFolder.CopyHere(myZipFile.Items(), 4)

            myZipFile = Nothing
            myFolder = Nothing
            'now find the extracted file (only file that isn't the ZIP)
            diTmp = New IO.DirectoryInfo(tdir)
            For Each fi As IO.FileInfo In diTmp.GetFiles
                ' The copied .ZIP itself is skipped. When the source already was a .ZIP it lies
                ' outside the folder, so the first file found is taken.
                If fi.FullName <> newfn Then
                    ret = fi.FullName
                    Exit For
                End If
            Next
        Catch ex As Exception
            'Just return the original FileName
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns the bytes of the extracted file, or of the original when extraction gave nothing.
    ''' I/O and access errors only leave the result Nothing, which ends in an exception naming the
    ''' source.
    ''' </summary>
    Public Shared Function UnZipAndRead(ByVal f As IO.FileInfo) As Byte()
        Dim ret() As Byte = Nothing
        Dim fn As String = UnZipOnly(f)

        Try
            ret = IO.File.ReadAllBytes(fn)
        Catch ex As IO.IOException

        Catch ex As AccessViolationException

        Catch ex As Exception
            Throw ex
        End Try
        ' When an extracted file was read, it and its whole temp folder, including any copied
        ' .ZIP, are deleted.
        If fn <> f.FullName Then
            Try
                'Handle the Return..  We don't want to leave temp files around
                IO.File.Delete(fn)
                IO.Directory.Delete(IO.Path.GetDirectoryName(fn), True)
            Catch ex As AccessViolationException

            End Try
        End If
        If ret Is Nothing Then
            Throw New Exception("Unable to Read/Pre-Process (Unzip) Source File: " & f.FullName)
        End If
        Return ret
    End Function

    Public Shared Function GetPreviewImage(ByVal sID As String) As Bitmap
        Return FntMgr.GetPreviewImage(sID, eYesNoDefault.Default)
    End Function

    ''' <summary>
    ''' These follow the same ATEFNT_ and ATEFNT_TN_ names the PreviewFilesDirLocation setter
    ''' builds, but always under the fonts collection folder.
    ''' </summary>
    Public Shared Function GetPreviewImageFileName(ByVal sID As String) As String
        Return IO.Path.Combine(MainModule.oSettings.FontsCollectionPath, "ATEFNT_" & sID & ".PNG")
    End Function

    Public Shared Function GetSmallPreviewImageFileName(ByVal sID As String) As String
        Return IO.Path.Combine(MainModule.oSettings.FontsCollectionPath, "ATEFNT_TN_" & sID & ".PNG")
    End Function
    ''' <summary>
    ''' Font files are named ATE plus the ID, with the .ATEF extension.
    ''' </summary>
    Public Shared Function GetFontFileName(ByVal sID As String) As String
        Return IO.Path.Combine(MainModule.oSettings.FontsCollectionPath, "ATE" & sID & ".ATEF")
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' The 94-entry array is created with the instance, so CHARS is not Nothing unless replaced
    ''' through its setter.
    ''' </summary>
    Public Class AFNT_CHUNK
        'AFNT  4 bytes  Type of Chunk
        'SIZE  4 bytes  Size (Unsigned integer) of Chunk Data (896)
        ' The actual Chunk Data is divided like this/
        'Main Info   144 bytes
        'Chars       752 bytes (94*8)
        'Total Size  896 bytes
        Private _MAIN As AFNT_MAIN
        Private _CHARS(93) As AFNT_CHAR

        Public Property MAIN() As AFNT_MAIN
            Get
                Return _MAIN
            End Get
            Set(ByVal value As AFNT_MAIN)
                _MAIN = value
            End Set
        End Property
        Public Property CHARS() As AFNT_CHAR()
            Get
                Return _CHARS
            End Get
            Set(ByVal value As AFNT_CHAR())
                _CHARS = value
            End Set
        End Property
        ''' <summary>
        ''' The ID is a new GUID in N format, 32 hex characters, which fills the 32-character field
        ''' exactly. Name and author are blank, both dates are now, spacing is 1, space width 3 and
        ''' baseline 5, with overlap and case folding off. Every slot starts undefined, with DOS
        ''' code 0 and BLOCKSTART -1.
        ''' </summary>
        Public Sub New()
            'AFNT Stores all 94 Chars (!-~) -> 33 - 127
            'Set Defaults
            _MAIN = New AFNT_MAIN
            _MAIN.FILLER = StrDup(13, Chr(0))
            _MAIN.FONTTYPE = eAnsiFontTypes.AnsiFont
            _MAIN.ID = Guid.NewGuid.ToString("N")
            _MAIN.NAME = Space(25)
            _MAIN.CREATEDBY = Space(35)
            _MAIN.DATECREATED = ATEFont.DateToStrDate(Now())
            _MAIN.LASTCHANGED = ATEFont.DateToStrDate(Now())
            _MAIN.LETTERSPACING = 1
            _MAIN.LINESPACING = 1
            _MAIN.EMPTYLINEHEIGHT = 1
            _MAIN.SPACEWIDTH = 3
            _MAIN.BASELINEHEIGHT = 5
            _MAIN.ALLOWOVERLAP = 0
            _MAIN.UPPEREQLOWER = 0
            _MAIN.ALLCASE = eLetterCase.NotApplicable


            For i As Integer = 0 To _CHARS.Length - 1
                _CHARS(i) = New AFNT_CHAR
                'set the AFNT_CHAR Defaults
                _CHARS(i).DOSCHAR = 0
                _CHARS(i).DEFINED = 0
                _CHARS(i).MAXWIDTH = 0
                _CHARS(i).MAXHEIGHT = 0
                _CHARS(i).BLOCKSTART = -1
            Next

        End Sub

        ''' <summary>
        ''' The body size is fixed because every field has a fixed width. GrossSize adds the 4-byte
        ''' label and the 4-byte size.
        ''' </summary>
        Public Function NetSize() As Long
            Return 896
        End Function

        Public Function GrossSize() As Long
            Return 896 + 8
        End Function

        ''' <summary>
        ''' Lays out the optional label and big-endian size, then the 144 header bytes, then the 94
        ''' eight-byte entries in slot order.
        ''' </summary>
        Public Function toBytes(Optional ByVal includeHeader As Boolean = True) As Byte()
            Dim ReturnData() As Byte
            Dim Buff() As Byte
            Dim tPos As Long

            ReDim ReturnData(896 + IIf(includeHeader, 8, 0) - 1)
            'AFNT  4 bytes  Type of Chunk
            'SIZE  4 bytes  Size (Unsigned integer) of Chunk Data (896)
            ' The actual Chunk Data is divided like this/
            'Main Info   144 bytes
            'Chars       752 bytes (94*8)
            'Total Size  896 bytes

            Buff = Nothing
            tPos = 0
            'Update the ByteArray with the "AFNT" Chunk Header
            'AFNT  4 bytes  Type of Chunk
            If includeHeader Then
                UpdateByteArray(ReturnData, ATEFont.bAFNT, tPos)
                tPos = tPos + 4
                UpdateByteArray(ReturnData, ConvertDWordToByteBE(NetSize), tPos)
                tPos = tPos + 4
            End If

            Buff = Me.MAIN.toBytes
            UpdateByteArray(ReturnData, Buff, tPos)
            tPos = tPos + Buff.Length

            For i As Integer = 0 To _CHARS.Length - 1
                'AFNT Stores all 94 Chars (!-~) -> 33 - 127
                Buff = _CHARS(i).toBytes
                UpdateByteArray(ReturnData, Buff, tPos)
                tPos = tPos + Buff.Length
            Next


            Return ReturnData
        End Function
    End Class
    Public Class AFNT_MAIN

        'MAIN
        '   ID              32  string - Unique Font ID
        '   NAME            25  string - Font Name
        '   CREATEDBY       35  string - Author Name
        '   DATECREATED     15  string - YYYYMMDD-HHNNSS
        '   DATECHANGED     15  string - YYYYMMDD-HHNNSS
        '   FONTTYPE         1  byte  - Font Type
        '   EMPTYLINEHEIGHT  1  byte  - Print Empty Lines - Single Block
        '   LETTERSPACING    1  byte  - Extra space to add to each char when compressing text into words
        '   LINESPACING      1  byte  - Extra space to add to each char when compressing text into ROWS
        '   SPACEWIDTH       1  byte  - Extra space to add to each char when a SPACE is detected
        '   BASELINEHEIGHT   1  byte  - Baseline of the Characters
        '   ALLCASE          1  byte  - 0 = No Case, 1 = UPPER, 2 = lower
        '   ALLOWOVERLAP     1  byte  - 0 = No Overlap, 1 = Allow Overlap - based on CHAR_SMUSH values
        '   UPPEREQLOWER     1  byte  - 0 = No, 1 = Yes: A-Z == a-z
        '   FILLER          13  byte  - Unused
        '================================================================================================================
        '   TOTAL          144 bytes
        <VBFixedString(32)>
        Public ID As String = Space(32)  'Pad until we know otherwise
        <VBFixedString(25)>
        Public NAME As String = Space(25)
        <VBFixedString(35)>
        Public CREATEDBY As String = Space(35)
        <VBFixedString(15)>
        Public DATECREATED As String = DateToStrDate(Now())
        <VBFixedString(15)>
        Public LASTCHANGED As String = DateToStrDate(Now())
        Public FONTTYPE As Byte = eAnsiFontTypes.AnsiFont
        Public EMPTYLINEHEIGHT As Byte = 1
        Public LETTERSPACING As Byte = 1
        Public LINESPACING As Byte = 1
        Public SPACEWIDTH As Byte = 3
        Public BASELINEHEIGHT As Byte = 5
        Public ALLCASE As Byte = eLetterCase.NotApplicable
        Public ALLOWOVERLAP As Byte = 0
        Public UPPEREQLOWER As Byte = 0
        <VBFixedString(13)>
        Public FILLER As String = Space(13)

        ''' <summary>
        ''' The initializer fills ID with spaces, and this constructor then replaces it with a GUID.
        ''' </summary>
        Public Sub New()
            'Fill Initial Values
            ID = Guid.NewGuid.ToString("N")
        End Sub

        ''' <summary>
        ''' Writes each field at its fixed offset: ID at 0, NAME at 32, CREATEDBY at 57, DATECREATED
        ''' at 92, LASTCHANGED at 107, the single bytes at 122 to 130 and FILLER at 131 to 143.
        ''' </summary>
        Public Function toBytes() As Byte()
            Dim ret(143) As Byte

            UpdateByteArray(ret, StringToByteArray(ID), 0)
            UpdateByteArray(ret, StringToByteArray(NAME), 32)
            UpdateByteArray(ret, StringToByteArray(CREATEDBY), 57)
            UpdateByteArray(ret, StringToByteArray(DATECREATED), 92)
            UpdateByteArray(ret, StringToByteArray(LASTCHANGED), 107)
            ret(122) = FONTTYPE
            ret(123) = EMPTYLINEHEIGHT
            ret(124) = LETTERSPACING
            ret(125) = LINESPACING
            ret(126) = SPACEWIDTH
            ret(127) = BASELINEHEIGHT
            ret(128) = ALLCASE
            ret(129) = ALLOWOVERLAP
            ret(130) = UPPEREQLOWER
            UpdateByteArray(ret, StringToByteArray(FILLER), 131)

            Return ret
        End Function

    End Class
    Public Structure AFNT_CHAR
        'CHARS  (752 bytes)
        '   DOSCHAR    1 bytes  DOS 8 bit value of Character (33 – 126)
        '   DEFINED    1 bytes  Defined True = 1, False = 0
        '   MAXWIDTH   1 bytes  Max actual width of Character
        '   MAXHEIGHT  1 bytes  Max actual height of character
        '   BLOCKSTART 4 bytes  Byte offset from 0 - Negative value = NOT DEFINED
        '================================================================================================================
        '   TOTAL:     8 bytes * 94 (33-126) = 752 bytes
        Public DOSCHAR As Byte
        Public DEFINED As Byte
        Public MAXWIDTH As Byte
        Public MAXHEIGHT As Byte
        Public BLOCKSTART As Int32
        ''' <summary>
        ''' Eight bytes: the four single bytes, then BLOCKSTART as a signed big-endian 32-bit value.
        ''' </summary>
        Public Function toBytes() As Byte()
            Dim ret() As Byte
            ret = {DOSCHAR, DEFINED, MAXWIDTH, MAXHEIGHT}
            Return MergeByteArrays(ret, ConvertSignedIntegerToByteArrayBE(BLOCKSTART))
        End Function
    End Structure

    ''' <summary>
    ''' The whole ANSIFONT chunk: the AFNT chunk plus one optional CHAR_CHUNK per slot, where slot i
    ''' belongs to DOS code 33 + i.
    ''' </summary>
    Public Class ANSIFONT_CHUNK
        Private _AFNT As New AFNT_CHUNK
        Private _CHAR_CHUNKS(93) As CHAR_CHUNK

        Public Property AFNT() As AFNT_CHUNK
            Get
                Return _AFNT
            End Get
            Set(ByVal value As AFNT_CHUNK)
                _AFNT = value
            End Set
        End Property
        Public Property CHAR_CHUNKS() As CHAR_CHUNK()
            Get
                Return _CHAR_CHUNKS
            End Get
            Set(ByVal value As CHAR_CHUNK())
                _CHAR_CHUNKS = value
            End Set
        End Property

        Public Sub New()
            'Nothing For Default
            For i As Integer = 0 To 93
                _CHAR_CHUNKS(i) = Nothing
            Next
        End Sub
        ''' <summary>
        ''' Sums the AFNT chunk with its header (904 bytes) and each defined slot's chunk with its
        ''' header. A defined slot without a chunk adds nothing.
        ''' </summary>
        Public Function NetSize() As Long
            'Chunk has to add the label and chunksize
            Dim ret As Long = _AFNT.GrossSize
            For i As Integer = 0 To 93
                If _AFNT.CHARS(i).DEFINED = 1 AndAlso Not _CHAR_CHUNKS(i) Is Nothing Then
                    ret = ret + _CHAR_CHUNKS(i).GrossSize
                End If
            Next
            Return ret
        End Function
        ''' <summary>
        ''' Adds the 8-byte ANSIFONT label and the 4-byte size.
        ''' </summary>
        Public Function GrossSize() As Long
            Return NetSize() + 12
        End Function
        ''' <summary>
        ''' Offsets count from the first CHAR chunk. Each defined slot with a chunk gets the running
        ''' total of earlier chunks' gross sizes: chunks of 89 and 41 bytes start at 0 and 97. Other
        ''' slots keep their old BLOCKSTART.
        ''' </summary>
        Public Sub UpdateCharBlockStartOffsets()
            Dim CurPos As Long = 0
            For CharLoop As Integer = 0 To 93
                If _AFNT.CHARS(CharLoop).DEFINED = 1 AndAlso Not _CHAR_CHUNKS(CharLoop) Is Nothing Then
                    _AFNT.CHARS(CharLoop).BLOCKSTART = CurPos
                    CurPos = CurPos + _CHAR_CHUNKS(CharLoop).GrossSize
                End If
            Next
        End Sub
        ''' <summary>
        ''' The offsets are updated before the AFNT chunk is serialised, because its entries carry
        ''' them. CHAR chunks follow in slot order, matching those offsets.
        ''' </summary>
        Public Function toBytes(Optional ByVal includeHeader As Boolean = True) As Byte()
            Dim ReturnData() As Byte
            Dim Buff() As Byte
            Dim lNetSize As Long
            Dim lGrossSize As Long
            Dim tPos As Long
            'First go through the AFNT Chunk and update the BlockStart values as they 
            ' may have been changed when the Chunks were created, imported, etc.. 
            UpdateCharBlockStartOffsets()

            lNetSize = NetSize()
            lGrossSize = GrossSize()


            ReDim ReturnData(IIf(includeHeader, lGrossSize, lNetSize) - 1)
            Buff = Nothing
            'ANSIFONT  8 bytes  Type of Chunk
            tPos = 0
            If includeHeader Then
                UpdateByteArray(ReturnData, ATEFont.bANSIFONT, tPos)
                tPos = tPos + 8
                UpdateByteArray(ReturnData, ConvertDWordToByteBE(lNetSize), tPos)
                tPos = tPos + 4
            End If

            Buff = Me.AFNT.toBytes(True)
            UpdateByteArray(ReturnData, Buff, tPos)
            tPos = tPos + Buff.Length


            For i As Integer = 0 To 93
                If _AFNT.CHARS(i).DEFINED = 1 AndAlso Not _CHAR_CHUNKS(i) Is Nothing Then
                    Buff = _CHAR_CHUNKS(i).toBytes(True)
                    UpdateByteArray(ReturnData, Buff, tPos)
                    tPos = tPos + Buff.Length
                End If
            Next

            Return ReturnData
        End Function
    End Class
    ''' <summary>
    ''' The cells of one character plus its smush pairs. CHUNKSIZE covers the code byte, 8 bytes per
    ''' cell and 8 bytes per smush pair.
    ''' </summary>
    Public Class CHAR_CHUNK
        Private _CHUNKSIZE As Integer = 0
        Private _DOSCHAR As Byte = 0
        Private _CHARBLOCK() As CHAR_CHAR = Nothing
        Private _SMUSHBLOCK() As CHAR_SMUSH = Nothing

        Public ReadOnly Property CHUNKSIZE() As Integer
            Get
                Return _CHUNKSIZE
            End Get
        End Property

        Public Property DOSCHAR() As Byte
            Get
                Return _DOSCHAR
            End Get
            Set(ByVal value As Byte)
                _DOSCHAR = value
            End Set
        End Property

        Public Property CHARBLOCK() As CHAR_CHAR()
            Get
                Return _CHARBLOCK
            End Get
            Set(ByVal value As CHAR_CHAR())
                _CHARBLOCK = value
            End Set
        End Property
        Public Property SMUSHBLOCK() As CHAR_SMUSH()
            Get
                Return _SMUSHBLOCK
            End Get
            Set(ByVal value As CHAR_SMUSH())
                _SMUSHBLOCK = value
            End Set
        End Property
        Public Sub New(Optional ByVal c As Byte = 0)
            'This is the default when a Character is undefined.
            _CHARBLOCK = Nothing
            _SMUSHBLOCK = Nothing
            _CHUNKSIZE = 0
            _DOSCHAR = 0
        End Sub
        Public Sub New(ByVal maxWidth As Byte, ByVal maxHeight As Byte, Optional ByVal c As Byte = 0)
            'Alloc the Ansi Character Data Blocks and default them to empty
            Dim iCharIdx As Integer
            Dim cW As Integer
            Dim rH As Integer
            Dim sW As Integer
            Dim sH As Integer
            ' Example: 3 wide and 2 high gives 6 * 8 + 5 * 8 + 1 = 89. CInt makes the arithmetic
            ' Integer, so it cannot overflow a Byte.
            _CHUNKSIZE = CInt(maxWidth) * maxHeight * 8 + (CInt(maxWidth) + maxHeight) * 8 + 1
            _DOSCHAR = c
            ' A zero width or height still has a chunk size (the code and the other side's smush
            ' entries), so the blocks are made then too, empty where a side is 0.
            If _CHUNKSIZE > 0 Then
                ' Cells are allocated row-major, and the smush entries number height plus width.
                ReDim _CHARBLOCK(CInt(maxHeight) * maxWidth - 1)
                ReDim _SMUSHBLOCK(CInt(maxHeight) + maxWidth - 1)
                iCharIdx = 0
                For rH = 0 To maxHeight - 1
                    For cW = 0 To maxWidth - 1
                        ' Empty cells are spaces in foreground 7 on background 0, and every smush
                        ' pair below starts at -1/-1.
                        _CHARBLOCK(iCharIdx) = New CHAR_CHAR
                        _CHARBLOCK(iCharIdx).CHARVALUE = Asc(" ")
                        _CHARBLOCK(iCharIdx).FORECOLOR = 7
                        _CHARBLOCK(iCharIdx).BACKCOLOR = 0
                        _CHARBLOCK(iCharIdx).BLINKING = 0
                        _CHARBLOCK(iCharIdx).REVERSED = 0
                        _CHARBLOCK(iCharIdx).UNUSED1 = 0
                        _CHARBLOCK(iCharIdx).UNUSED2 = 0
                        _CHARBLOCK(iCharIdx).UNUSED3 = 0
                        iCharIdx = iCharIdx + 1
                    Next
                Next

                'set the SMUSH Values
                iCharIdx = 0
                For sH = 0 To maxHeight - 1
                    _SMUSHBLOCK(iCharIdx) = New CHAR_SMUSH
                    _SMUSHBLOCK(iCharIdx).FAR = -1
                    _SMUSHBLOCK(iCharIdx).NEAR = -1
                    iCharIdx = iCharIdx + 1
                Next
                For sW = 0 To maxWidth - 1
                    _SMUSHBLOCK(iCharIdx) = New CHAR_SMUSH
                    _SMUSHBLOCK(iCharIdx).FAR = -1
                    _SMUSHBLOCK(iCharIdx).NEAR = -1
                    iCharIdx = iCharIdx + 1
                Next
            Else
                _CHARBLOCK = Nothing
                _SMUSHBLOCK = Nothing
            End If
        End Sub

        Public Function NetSize() As Long
            Return _CHUNKSIZE
        End Function

        Public Function GrossSize() As Long
            Return _CHUNKSIZE + 8
        End Function

        Public Function toBytes(Optional ByVal includeHeader As Boolean = True) As Byte()
            ' When _CHUNKSIZE is 0 (parameterless constructor), only the header is returned: the tag
            ' and the size 0, the 8 bytes of GrossSize. Without the header nothing is returned, as
            ' NetSize gives.
            Dim ReturnData() As Byte = If(includeHeader, MergeByteArrays(ATEFont.bCHAR, New Byte() {0, 0, 0, 0}), New Byte() {})
            'Buffer index counters
            Dim tBlockPos As Long
            Dim tChBlkIdx As Long
            Dim tCharBytes As Long

            If _CHUNKSIZE > 0 Then

                ReDim ReturnData(_CHUNKSIZE + IIf(includeHeader, 8, 0) - 1)
                'CHAR  4 bytes  Type of Chunk
                'SIZE  4 bytes  Size (Unsigned integer) of Chunk Data
                tBlockPos = 0
                tChBlkIdx = 0
                tCharBytes = 0
                'Update the ByteArray with the "CHAR" Chunk Header
                'CHAR  4 bytes  Type of Chunk
                If includeHeader Then
                    UpdateByteArray(ReturnData, ATEFont.bCHAR, tBlockPos)
                    tBlockPos = tBlockPos + 4
                    UpdateByteArray(ReturnData, ConvertDWordToByteBE(_CHUNKSIZE), tBlockPos)
                    tBlockPos = tBlockPos + 4
                End If


                ' The body starts with the DOS code, followed by all cells and then all smush
                ' pairs, 8 bytes each: 1 + 48 + 40 = 89 for a 3x2 character, exactly filling
                ' _CHUNKSIZE.
                ReturnData(tBlockPos) = _DOSCHAR
                tBlockPos = tBlockPos + 1


                'Char Size
                tCharBytes = 8
                'Start of CHAR_CHAR Data
                'Write the CHAR_CHAR Data
                For tChBlkIdx = 0 To _CHARBLOCK.Length - 1
                    UpdateByteArray(ReturnData, _CHARBLOCK(tChBlkIdx).toBytes, tBlockPos)
                    tBlockPos = tBlockPos + tCharBytes
                Next

                'Start of CHAR_SMUSH Data
                'Write the CHAR_SMUSH Data
                For tChBlkIdx = 0 To _SMUSHBLOCK.Length - 1
                    UpdateByteArray(ReturnData, _SMUSHBLOCK(tChBlkIdx).toBytes, tBlockPos)
                    tBlockPos = tBlockPos + tCharBytes
                Next
            End If
            Return ReturnData
        End Function
    End Class
    Public Structure CHAR_CHAR
        '====================================================================================
        '   CHARVALUE     1 bytes - DOS Char value
        '   FORECOLOR     1 bytes - Foreground Color
        '   BACKCOLOR     1 bytes - Background color
        '   BLINKING      1 bytes - Blink = 1, Still = 0
        '   REVERSED      1 bytes - Reversed = 1, Normal = 0
        '   UNUSED1       1 bytes - Fill = 0
        '   UNUSED2       1 bytes - Fill = 0
        '   UNUSED3       1 bytes - Fill = 0
        '====================================================================================
        '   TOTAL:        8 BYTES
        Public CHARVALUE As Byte
        Public FORECOLOR As Byte
        Public BACKCOLOR As Byte
        Public BLINKING As Byte
        Public REVERSED As Byte
        Public UNUSED1 As Byte
        Public UNUSED2 As Byte
        Public UNUSED3 As Byte
        ''' <summary>
        ''' The field order here is the byte order on disk, the same order ReadCHARChunks reads.
        ''' </summary>
        Public Function toBytes() As Byte()
            Dim ret() As Byte
            ret = {CHARVALUE, FORECOLOR, BACKCOLOR, BLINKING, REVERSED, UNUSED1, UNUSED2, UNUSED3}
            Return ret
        End Function
    End Structure
    Public Structure CHAR_SMUSH
        '       4 bytes Near +
        '       4 bytes Far
        '       TOTAL:        8 BYTES
        Public NEAR As Integer
        Public FAR As Integer
        ''' <summary>
        ''' NEAR then FAR, each as a signed big-endian 32-bit value, so -1 survives the round trip.
        ''' </summary>
        Public Function toBytes() As Byte()
            Return MergeByteArrays(ConvertSignedIntegerToByteArrayBE(NEAR), ConvertSignedIntegerToByteArrayBE(FAR))
        End Function
    End Structure

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Releases the two preview bitmaps and drops the chunk data, after which any property that
        ' reads the chunk data will fail. disposedValue is set even when called with disposing
        ' False.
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

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
