' Models a font as an XML-serializable object with 94 glyph slots, one for each character from '!'
' to '~'. Each glyph holds a grid of cells, and each cell has a byte character code plus
' foreground and background colors. A font starts empty, or is converted from an AnsiFont by
' trimming each glyph to at most 30 columns by 12 rows and copying its cells. Glyphs with no data
' keep the offset &HFFFF, which every consumer here treats as undefined. toByteArray packs the
' defined glyphs into a byte stream, builds a 213-byte header with a 94-entry offset table, and
' joins a fixed 20-byte signature block to them.
Imports System.Xml.Serialization

Namespace Fonts
''' <summary>
''' TheDraw Font to be stored in a file
''' </summary>
''' <remarks></remarks>
<Serializable()> Public Class TDFFont
    ''' <summary>
    ''' Sixteen colors numbered 0 to 15, so each value fits in one hex digit; toByteArray writes
    ''' BackColor and ForeColor as the high and low nibble of one attribute byte.
    ''' </summary>
    <Serializable()> Public Enum eColor
        Black
        DarkBlue
        DarkGreen
        DarkCyan
        DarkRed
        DarkMagenta
        Brown
        Gray
        DarkGray
        Blue
        Green
        Cyan
        Red
        Magenta
        Yellow
        White
    End Enum

    ''' <summary>
    ''' These numeric values go unchanged into header byte 21; the AnsiFont import only ever picks
    ''' Block or Color.
    ''' </summary>
    <Serializable()> Public Enum eFontType
        Color = 2
        Block = 1
        Outline = 0
    End Enum

    ''' <summary>
    ''' One glyph: its character, a position marker, its size and a column-major cell grid indexed
    ''' (x, y); the importer and the writer use indices from 1, so column 0 and row 0 stay unused.
    ''' </summary>
    <Serializable()> Public Class chardef
        Public Sub New()
            m_Character = Chr(0)
            m_MaxWidth = 0
            m_MaxHeight = 0
            m_ActualHeight = 0
            m_Offset = 65535
            ' Preallocates the largest grid, 31 by 13 slots (indices 0..30 and 0..12), so cells
            ' can be reached before ResizeData reshapes it.
            ReDim m_CharData(30, 12)

            ' Every slot gets a default cell (character 0, Gray on Black); toByteArray treats a
            ' character-0 cell as the end of a row.
            For i As Integer = 0 To UBound(m_CharData, 1)
                For k As Integer = 0 To UBound(m_CharData, 2)
                    If m_CharData(i, k) Is Nothing Then
                        m_CharData(i, k) = New CharDataChar
                    End If
                Next
            Next
        End Sub

        Public Sub New(ByVal c As Char, ByVal offs As Integer, Optional ByVal maxw As Byte = 0, Optional ByVal maxh As Byte = 0)
            m_Character = c
            m_Offset = offs
            m_MaxWidth = maxw
            m_MaxHeight = maxh
            ' ActualHeight starts equal to the requested height, because ResizeData and
            ' toByteArray size the rows from it.
            m_ActualHeight = maxh
            ReDim m_CharData(30, 12)

            For i As Integer = 0 To UBound(m_CharData, 1)
                For k As Integer = 0 To UBound(m_CharData, 2)
                    If m_CharData(i, k) Is Nothing Then
                        m_CharData(i, k) = New CharDataChar
                    End If
                Next
            Next

        End Sub

        ''' <summary>
        ''' Reshapes the grid to MaxWidth by ActualHeight and keeps the cells that still fit; the
        ''' importer calls it after setting the sizes and before filling cells through 1-based
        ''' indices.
        ''' </summary>
        Public Sub ResizeData()
            Dim oldw As Integer = UBound(m_CharData, 1)
            Dim oldh As Integer = UBound(m_CharData, 2)


            ' A zero ActualHeight falls back to MaxHeight, so a glyph given only MaxHeight still
            ' gets rows.
            If m_ActualHeight = 0 Then m_ActualHeight = m_MaxHeight

            If m_MaxWidth < 30 Then
                ' Upper bounds are inclusive, so MaxWidth 5 and ActualHeight 3 give a 6 by 4 array
                ' (0..5, 0..3), which exactly covers the 1-based loops x = 1..5 and y = 1..3.
                Dim tmp(m_MaxWidth, m_ActualHeight) As CharDataChar

                For y As Integer = 0 To m_ActualHeight
                    For x As Integer = 0 To m_MaxWidth
                        Try
                            ' Cells inside the old bounds are carried over by reference; cells
                            ' beyond them start as defaults.
                            If x <= UBound(m_CharData, 1) And y <= UBound(m_CharData, 2) Then
                                tmp(x, y) = m_CharData(x, y)
                            Else
                                tmp(x, y) = New CharDataChar
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                Next
                ' Array.Clone is shallow, so the cell objects are shared with tmp rather than
                ' duplicated.
                m_CharData = tmp.Clone
                tmp = Nothing
            Else
                ' ReDim Preserve may change only the last dimension, so for widths of 30 or more
                ' the first dimension stays 30 and the height is clipped to at most 12.
                If m_ActualHeight < 12 Then
                    ReDim Preserve m_CharData(30, m_ActualHeight)
                Else
                    ReDim Preserve m_CharData(30, 12)
                End If

            End If

            ' ReDim Preserve leaves any new slots as Nothing, so they are filled only when a bound
            ' actually changed.
            If UBound(m_CharData, 1) <> oldw Or UBound(m_CharData, 2) <> oldh Then
                For x As Integer = 0 To UBound(m_CharData, 1)
                    For y As Integer = 0 To UBound(m_CharData, 2)
                        If m_CharData(x, y) Is Nothing Then
                            m_CharData(x, y) = New CharDataChar
                        End If
                    Next
                Next
            End If
        End Sub

        Private m_CharData As CharDataChar(,)
        <XmlElement("CHRD")> <SoapElement("CHRD")> Public Property CharData As CharDataChar(,)
            Get
                Return m_CharData
            End Get
            Set(ByVal value As CharDataChar(,))
                m_CharData = value
            End Set
        End Property

        ''' <summary>
        ''' The glyph's own character; Init sets Chr(i + 33) for slot i.
        ''' </summary>
        Private m_Character As Char = Chr(0)
        <XmlAttribute("C")> <SoapAttribute("C")> <ComponentModel.Description("Character which is defined")> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always)> <ComponentModel.Browsable(True)> <ComponentModel.Category("Content")> Public Property Character() As Char
            Get
                Return m_Character
            End Get
            Set(ByVal value As Char)
                If Not m_Character.Equals(value) Then
                    m_Character = value
                End If

            End Set
        End Property

        Public Function ShouldSerializeChar() As Boolean
            If m_Character = "" Then Return False
            Return True
        End Function
        Public Sub ResetChar()
            Character = Chr(0)
        End Sub


        ''' <summary>
        ''' &amp;HFFFF (65535) marks a glyph with no data: ShouldSerializeOffset omits it, UsedChars
        ''' shows a placeholder for it and toByteArray skips it.
        ''' </summary>
        Private m_Offset As Integer = 65535
        <XmlAttribute("OFF")> <SoapAttribute("OFF")> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always)> <ComponentModel.Browsable(True)> <ComponentModel.Description("Address Offset Where Character Data Start")> <ComponentModel.Category("Content")> Public Property Offset() As Integer
            Get
                Return m_Offset
            End Get
            Set(ByVal value As Integer)
                If Not m_Offset.Equals(value) Then
                    m_Offset = value
                End If
            End Set
        End Property


        Public Function ShouldSerializeOffset() As Boolean
            If m_Offset = &HFFFF Then Return False
            Return True
        End Function
        Public Sub ResetOffset()
            Offset = &HFFFF
        End Sub

        ''' <summary>
        ''' Byte-sized; the importer limits it to 30, and toByteArray writes it as the first byte of
        ''' the glyph.
        ''' </summary>
        Private m_MaxWidth As Byte = 0
        <XmlAttribute("MW")> <SoapAttribute("MW")> <ComponentModel.Description("Maximum Display Width")> <ComponentModel.Category("Content")> <ComponentModel.Browsable(True)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always)> Public Property MaxWidth() As Byte
            Get
                Return m_MaxWidth
            End Get
            Set(ByVal value As Byte)
                If Not m_MaxWidth.Equals(value) Then
                    m_MaxWidth = value
                End If
            End Set
        End Property

        Public Function ShouldSerializeMaxWidth() As Boolean
            If m_MaxWidth = 0 Then Return False
            Return True
        End Function
        Public Sub ResetMaxWidth()
            MaxWidth = 0
        End Sub

        Private m_MaxHeight As Byte = 0
        <XmlAttribute("MH")> <SoapAttribute("MH")> <ComponentModel.Description("Maximum Display Height")> <ComponentModel.Category("Content")> <ComponentModel.Browsable(True)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always)> Public Property MaxHeight() As Byte
            Get
                Return m_MaxHeight
            End Get
            Set(ByVal value As Byte)
                If Not m_MaxHeight.Equals(value) Then
                    m_MaxHeight = value
                End If
            End Set
        End Property

        Public Function ShouldSerializeMaxHeight() As Boolean
            If m_MaxHeight = 0 Then Return False
            Return True
        End Function
        Public Sub ResetMaxHeight()
            MaxHeight = 0
        End Sub

        ''' <summary>
        ''' The number of rows actually written; toByteArray loops over rows 1..ActualHeight but
        ''' writes MaxHeight in the glyph's size bytes.
        ''' </summary>
        Private m_ActualHeight As Byte = 0
        <XmlAttribute("AH")> <SoapAttribute("AH")> <ComponentModel.Description("Actual Max Character Height")> <ComponentModel.Category("Content")> <ComponentModel.Browsable(True)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always)> Public Property ActualHeight() As Byte
            Get
                Return m_ActualHeight
            End Get
            Set(ByVal value As Byte)
                If Not m_ActualHeight.Equals(value) Then
                    m_ActualHeight = value
                End If
            End Set
        End Property

        Public Function ShouldSerializeActualHeight() As Boolean
            If m_ActualHeight = 0 Then Return False
            Return True
        End Function
        Public Sub ResetActualHeight()
            ActualHeight = 0
        End Sub

    End Class

    ''' <summary>
    ''' One cell: a raw byte character code plus two palette colors, defaulting to character 0, Gray
    ''' on Black.
    ''' </summary>
    <Serializable()> Public Class CharDataChar
        Public Sub New()
            Character = 0
            ForeColor = eColor.Gray
            BackColor = eColor.Black
        End Sub

        Public Sub New(ByVal c As Byte, Optional ByVal FC As eColor = eColor.Gray, Optional ByVal BC As eColor = eColor.Black)
            ForeColor = FC
            BackColor = BC
            Character = c
        End Sub

        <XmlAttribute("FC")> <SoapAttribute("FC")> Public Property ForeColor As eColor = eColor.Gray
        <XmlAttribute("BC")> <SoapAttribute("BC")> Public Property BackColor As eColor = eColor.Black
        <XmlAttribute("C")> <SoapAttribute("C")> Public Property Character As Byte = 0

    End Class

    ''' <summary>
    ''' Slot i holds Chr(i + 33), covering '!' through '~'; every constructor fills the slots
    ''' through Init.
    ''' </summary>
    Private m_Chars(93) As chardef

    <XmlElement("CHRS")> <SoapElement("CHRS")> Public Property Chars As chardef()
        Get
            Return m_Chars
        End Get
        Set(ByVal value As chardef())
            m_Chars = value
        End Set
    End Property
    Private m_Title As String = ""
    <XmlAttribute("TITLE")> <SoapAttribute("TITLE")> Public Property Title As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property
    ''' <summary>
    ''' Letter spacing; the importer copies it from AnsiFont.LetterSpacing, and header byte 22
    ''' stores it plus one.
    ''' </summary>
    Private m_Tabs As Integer = 0
    <XmlAttribute("TB")> <SoapAttribute("TB")> Public Property Tabs As Integer
        Get
            Return m_Tabs
        End Get
        Set(ByVal value As Integer)
            m_Tabs = value
        End Set
    End Property

    Private m_Type As eFontType = eFontType.Color
    <XmlAttribute("TYP")> <SoapAttribute("TYP")> Public Property Type As eFontType
        Get
            Return m_Type
        End Get
        Set(ByVal value As eFontType)
            m_Type = value
        End Set
    End Property

    <XmlAttribute("HS")> <SoapAttribute("HS")> Public Property HdrStart As Long = 0
    <XmlAttribute("HE")> <SoapAttribute("HE")> Public Property HdrEnd As Long = 0
    <XmlAttribute("DS")> <SoapAttribute("DS")> Public Property DataStart As Long = 0
    <XmlAttribute("DE")> <SoapAttribute("DE")> Public Property DataEnd As Long = 0

    ''' <summary>
    ''' Replaces every slot with a fresh empty glyph whose offset is &amp;HFFFF, so each constructor
    ''' starts from a font where nothing is defined.
    ''' </summary>
    Private Sub Init()
        For i As Integer = 0 To 93
            m_Chars(i) = New chardef(Chr(i + 33), &HFFFF)
        Next
    End Sub
    ''' <summary>
    ''' Init Font
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        m_Title = ""
        m_Tabs = 0
        m_Type = eFontType.Color
        Init()
    End Sub

    ''' <summary>
    ''' Init Font with supplied name
    ''' </summary>
    ''' <param name="t">Font Title</param>
    ''' <param name="tab">Tab Width</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal t As String, Optional ByVal tab As Integer = 0, Optional ByVal typ As eFontType = eFontType.Color)
        m_Title = t
        m_Tabs = tab
        m_Type = typ
        Init()
    End Sub

    ''' <summary>
    ''' Import font from the font editor
    ''' </summary>
    ''' <param name="fnt">AnsiFont Instance</param>
    ''' <remarks></remarks>
    Public Sub New(fnt As AnsiFont)
        ' The title is cut to 12 characters here, though toByteArray allows 16; any font type
        ' other than AsciiFont becomes a Color font.
        Try
            Init()
            m_Title = Left(fnt.Name, 12)
            m_Tabs = fnt.LetterSpacing
            If fnt.FontType = eAnsiFontTypes.AsciiFont Then
                m_Type = eFontType.Block
            Else
                m_Type = eFontType.Color
            End If

        Catch ex As Exception

        End Try


        ' pos is a running byte count that gives each defined glyph its own Offset; toByteArray
        ' recomputes the real addresses, so these values only mark presence and sharing.
        Dim offs As Long = 0
        Dim cnt As Integer = 0
        Dim posOLd As Long = 0
        Dim pos As Long = 0


        Try
            For c As Integer = 0 To 93  'action of every character from ! To ~
                ' When UpperEqLower is set, the case that is not stored is skipped: with
                ' UpperCase, slots 64..89 (Chr 97..122, the lowercase letters) are filled by
                ' copying after the loop; with LowerCase, slots 32..57 (the uppercase letters)
                ' are.
                If fnt.UpperEqLower = True And ((fnt.AllCase = eLetterCase.UpperCase And (c >= 64 And c <= 89)) Or (fnt.AllCase = eLetterCase.LowerCase And (c >= 32 And c <= 57))) Then 'skip non defined chars
                Else
                    Chars(c).Character = Chr(c + 33)
                    If fnt.Characters(c).Defined Then
                        posOLd = pos
                        cnt = 0

                        Dim mh As Byte = 0
                        Dim mw As Byte = 0
                        Dim minh As Byte = 0
                        Dim minw As Byte = 0

                        Dim render As Boolean = False

                        Dim mhs As Integer = 0
                        Dim mws As Integer = 0

                        Dim isInit As Boolean = True

                        ' Source glyphs can be larger than 30 by 12; the scans below choose which
                        ' columns and rows to keep.
                        mh = CType(fnt.Characters(c).MaxHeight, Byte)
                        mw = CType(fnt.Characters(c).MaxWidth, Byte)
                    'Find minimum Height and width
                        If mw > 30 Then
                            Dim canMin As Boolean = False
                            Do
                                ' Counts leading columns in which every row has isInit True,
                                ' stopping at the first column with content, and caps that count
                                ' minw at mw - 30; for example, mw 34 with two empty leading
                                ' columns gives minw 2, so columns 2..31 are kept.
                                For x As Integer = 0 To mw - 30 - 1
                                    'begin scanning rows
                                    isInit = True
                                    For y As Integer = 0 To mh - 1
                                        'scan rows for data
                                        If fnt.Characters(c).CharData(y)(x).isInit = False Then isInit = False 'isInit If anything is here
                                    Next
                                    If Not isInit Then Exit For
                                    minw += 1
                                Next
                                ' canMin is set True unconditionally, so the Do loop always ends
                                ' after one pass.
                                canMin = True
                                'begin scanning 
                            Loop Until canMin
                            mw = 30
                        End If
                        If mh > 12 Then
                            Dim canMin As Boolean = False
                            Do
                                ' The same scan for rows: empty top rows are counted into minh,
                                ' capped at mh - 12, checking only the kept column window
                                ' minw..minw + mw - 1.
                                For y As Integer = 0 To mh - 12 - 1
                                    'begin scanning rows
                                    isInit = True
                                    For x As Integer = minw To minw + mw - 1
                                        If fnt.Characters(c).CharData(y)(x).isInit = False Then isInit = False 'isInit If anything is here
                                    Next
                                    If Not isInit Then Exit For
                                    minh += 1
                                Next
                                canMin = True
                            Loop Until canMin
                            mh = 12
                        End If


                        'renders that character ready for the huge data string
                        Chars(c) = New chardef(Chr(c + 33), CInt(posOLd), mw, mh)

                        ' The constructor already set these; they are set again, and ResizeData
                        ' shapes the grid to mw + 1 by mh + 1 before the 1-based copy.
                        Chars(c).ActualHeight = mh
                        Chars(c).MaxHeight = mh
                        Chars(c).MaxWidth = mw
                        Chars(c).Offset = CInt(posOLd)
                        Chars(c).ResizeData()
                        For y As Integer = 1 To Chars(c).MaxHeight
                            For x As Integer = 1 To Chars(c).MaxWidth
                                ' The source data is row-major (row, then column) and 0-based, so
                                ' minh and minw shift the copied window.
                                Dim sch As ScreenChar = fnt.Characters(c).CharData(y - 1 + minh)(x - 1 + minw)
                                Chars(c).CharData(x, y) = New CharDataChar
                                Chars(c).CharData(x, y).Character = 32
                                Chars(c).CharData(x, y).ForeColor = eColor.Gray '7
                                Chars(c).CharData(x, y).BackColor = eColor.Black '0
                                ' Hard spaces and end markers become plain character 32, Gray on
                                ' Black, and are not counted in cnt.
                                If sch.DosChar = FntMgr.HardSpace Or sch.DosChar = FntMgr.EndMarker Then
                                Else
                                    Chars(c).CharData(x, y).Character = sch.DosChar
                                    ' cnt counts the bytes the glyph would take: one per
                                    ' character, one more per cell for color fonts, one per row
                                    ' end and one for the glyph end.
                                    cnt += 1
                                    If Type = eFontType.Color Then
                                        Chars(c).CharData(x, y).ForeColor = sch.ForeColor
                                        Chars(c).CharData(x, y).BackColor = sch.BackColor
                                        cnt += 1
                                    End If
                                End If

                            Next
                            cnt += 1 'carriage return
                        Next
                        cnt += 1 'end of char
                        ' Example: a 2 by 1 block glyph with two characters gives cnt 2 + 1 + 1 =
                        ' 4, so the next defined glyph gets Offset posOLd + 4.
                        pos = posOLd + cnt

                    Else
                        ' A glyph the source does not define keeps the no-data marker.
                        Chars(c).Offset = &HFFFF
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        'For those fonts that dont store the two cases completely or separately set them
        If fnt.UpperEqLower = True And fnt.AllCase = eLetterCase.UpperCase Then
            ' With UpperCase, each lowercase slot c copies the size, the Offset and the very same
            ' CharData array from slot c - 32; the shared Offset later makes toByteArray point
            ' both table entries at one written glyph.
            For c As Integer = 64 To 89
                Chars(c).Character = Chr(c + 33)
                Chars(c).ActualHeight = Chars(c - 32).ActualHeight
                Chars(c).MaxHeight = Chars(c - 32).MaxHeight
                Chars(c).MaxWidth = Chars(c - 32).MaxWidth
                Chars(c).Offset = Chars(c - 32).Offset
                Chars(c).CharData = Chars(c - 32).CharData
            Next
        End If
        If fnt.UpperEqLower = True And fnt.AllCase = eLetterCase.LowerCase Then
            ' The mirror case: each uppercase slot takes the lowercase glyph at c + 32.
            For c As Integer = 32 To 57
                Chars(c).Character = Chr(c + 33)
                Chars(c).ActualHeight = Chars(c + 32).ActualHeight
                Chars(c).MaxHeight = Chars(c + 32).MaxHeight
                Chars(c).MaxWidth = Chars(c + 32).MaxWidth
                Chars(c).Offset = Chars(c + 32).Offset
                Chars(c).CharData = Chars(c + 32).CharData
            Next
        End If

    End Sub

    ''' <summary>
    ''' A 94-character map of the font: the glyph's character where data exists, otherwise Chr(183).
    ''' </summary>
    Public ReadOnly Property UsedChars As String
        Get
            Dim s As String = ""
            For i As Integer = 0 To 93
                If m_Chars(i).Offset <> &HFFFF Then
                    s = s & m_Chars(i).Character
                Else
                    s = s & Chr(183)
                End If
            Next
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Write font to Byte array
    ''' </summary>
    ''' <returns>TDFFont Byte array</returns>
    ''' <remarks></remarks>
    Public Function toByteArray() As Byte()
        Dim cd As Byte()
        ' Addresses are relative to the start of the glyph data, not the file; &HFFFF stays in the
        ' table for undefined glyphs.
        Dim OffsetAddresses(93) As Integer
        For i As Integer = 0 To 93     'init array
            OffsetAddresses(i) = &HFFFF
        Next
        Dim NewOffset As Integer = 0
        Dim isset As Boolean = True
        ' Glyph bytes are built as a hex string, two digits per byte, and converted to bytes once
        ' at the end.
        Dim DataHex As String = ""
        For i As Integer = 0 To 93
            ' The second check skips slots that already got an address because they share an
            ' Offset with an earlier glyph.
            If Chars(i).Offset <> &HFFFF And OffsetAddresses(i) = &HFFFF Then    'create Offset address table
                OffsetAddresses(i) = NewOffset
                ' Each glyph starts with its width and then MaxHeight, one byte each.
                DataHex = DataHex & Right("0" & Hex(Chars(i).MaxWidth).ToString.ToUpper, 2)
                DataHex = DataHex & Right("0" & Hex(Chars(i).MaxHeight).ToString.ToUpper, 2)
                NewOffset += 2
                For y As Integer = 1 To Chars(i).ActualHeight
                    For x As Integer = 1 To Chars(i).MaxWidth
                        ' A missing cell or a character-0 cell ends the row early by pushing x
                        ' past the loop bound, so trailing default cells are not written.
                        If Chars(i).CharData(x, y) Is Nothing Then
                            x = Chars(i).MaxWidth + 1
                        ElseIf Chars(i).CharData(x, y).Character = 0 Then
                            x = Chars(i).MaxWidth + 1
                        Else
                            DataHex = DataHex & Right("00" & Hex(Chars(i).CharData(x, y).Character).ToString.ToUpper, 2)
                            NewOffset += 1
                            If Type = eFontType.Color Then
                                ' Color fonts add one attribute byte with BackColor in the high
                                ' nibble and ForeColor in the low one; Gray on Black gives 07.
                                DataHex = DataHex & Hex(Chars(i).CharData(x, y).BackColor).ToString.ToUpper
                                DataHex = DataHex & Hex(Chars(i).CharData(x, y).ForeColor).ToString.ToUpper
                                NewOffset += 1
                            End If
                        End If
                    Next
                    ' Rows are separated by 0D with none after the last row, and 00 then ends the
                    ' glyph; a 2 by 1 block glyph therefore writes 02 01, two character bytes and
                    ' 00, moving NewOffset on by 5.
                    If y <> Chars(i).ActualHeight Then
                        DataHex = DataHex & "0D"
                        NewOffset += 1
                    End If
                Next
                DataHex = DataHex & "00"
                NewOffset += 1
                If i < 93 Then
                    For z As Integer = (i + 1) To 93
                        ' Later slots with an equal Offset, such as case-copied letters, reuse
                        ' this address instead of being written again.
                        If Chars(i).Offset = Chars(z).Offset Then   'setting void character offset addresss dectected
                            OffsetAddresses(z) = OffsetAddresses(i)
                        End If
                    Next
                End If
            End If
        Next
        cd = Bin.BinFunctions.ConvertHexToByteArray(DataHex)

        ' 213 bytes: the ID at 0..1, reserved bytes at 2..3, the name length at 4, the name at
        ' 5..20, the type at 21, the spacing at 22, the data length at 23..24, then 94
        ' little-endian words at 25..212 (25 + 94 * 2 = 213).
        Dim hd(212) As Byte           'declare array length
        hd(0) = &H55     'ID 1
        hd(1) = &HAA     '(85)
        hd(2) = &H0      'reserved
        hd(3) = &HFF    'reserved
        ' The name is cut to 16 characters so it fits bytes 5..20.
        hd(4) = CByte(Left(Title, 16).Length)             'name length
        Bin.BinFunctions.UpdateByteArray(hd, Bin.BinFunctions.ConvertStringToByteArray(Left(Title, 16), "ascii"), 5)             'name
        hd(21) = CType(Type, Byte)             'Type = 0 ->Outline-font, 1 -> Block-font, 2 -> Color-font
        hd(22) = CByte(Tabs + 1)             'TDFFonts IS A HYBRID OF 0 AND 1
        ' CType to UInt16 throws an OverflowException if the glyph data exceeds 65535 bytes; each
        ' offset table entry below has the same limit.
        Bin.BinFunctions.UpdateByteArray(hd, Bin.BinFunctions.ConvertWordToByteLE(CType(NewOffset, UInt16)), 23)     'length of file (Hi/LO) 
        For i As Integer = 0 To 93                        'create offset address table
            Bin.BinFunctions.UpdateByteArray(hd, Bin.BinFunctions.ConvertWordToByteLE(CType(OffsetAddresses(i), UInt16)), 25 + (i * 2))    'create offset address table
        Next
        cd = Bin.BinFunctions.MergeByteArrays(hd, cd)              'merge header and DataHex array
        ' A fixed 20-byte signature block ending in the byte 1A, joined with the header and glyph
        ' data to form the returned array.
        Dim hs(19) As Byte 'TheDrawFonts SAUCE
        hs(0) = &H13
        hs(1) = &H54
        hs(2) = &H68
        hs(3) = &H65
        hs(4) = &H44
        hs(5) = &H72
        hs(6) = &H61
        hs(7) = &H77
        hs(8) = &H20
        hs(9) = &H46
        hs(10) = &H4F
        hs(11) = &H4E
        hs(12) = &H54
        hs(13) = &H53
        hs(14) = &H20
        hs(15) = &H66
        hs(16) = &H69
        hs(17) = &H6C
        hs(18) = &H65
        hs(19) = &H1A 'FILE END

        Return Bin.BinFunctions.MergeByteArrays(hs, cd)
    End Function

End Class
End Namespace
