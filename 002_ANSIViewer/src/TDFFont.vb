' Holds a font of 94 glyphs, one for each character from Chr(33) to Chr(126), and writes it out as
' a binary font block. It can be built empty, from a title, or by converting a Fonts.AnsiFont. The
' conversion crops each source glyph to at most 30 by 12 cells and then fills the chardef entries
' in Chars. Each chardef stores its cells in a CharDataChar grid. An Offset of &HFFFF marks a
' glyph as undefined, and UsedChars, ShouldSerializeOffset and toByteArray all test for that
' value. The Xml and Soap attributes give each member a short name for serialization.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports ANSI_Viewer.Bin

<Serializable()> _
Public Class TDFFont
    ''' <summary>
    ''' Starts with an empty title, zero spacing and a colour font type, and calls Init so that
    ''' every glyph begins undefined.
    ''' </summary>
    Public Sub New()
        m_Title = "" 'NOSONAR
        m_Tabs = 0 'NOSONAR
        m_Type = eFontType.Color 'NOSONAR
        Init()
    End Sub
    Public Sub New(ByVal t As String, Optional ByVal tab As Integer = 0, Optional ByVal typ As eFontType = eFontType.Color)
        m_Title = t
        m_Tabs = tab
        m_Type = typ
        Init()
    End Sub
    ''' <summary>
    ''' Converts an AnsiFont. Name is cut to 12 characters, LetterSpacing becomes Tabs, an AsciiFont
    ''' becomes Block and every other font type becomes Color. Init runs first so all 94 glyphs
    ''' exist before anything else is assigned.
    ''' </summary>
    Public Sub New(ByVal fnt As Fonts.AnsiFont)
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

        ' cnt counts the bytes of one glyph and LastOff is where the next defined glyph starts, so
        ' the first defined glyph gets offset 0.
        Dim tmpL As Long = 0
        Dim cnt As Integer = 0
        Dim Offs As Long = 0
        Dim LastOff As Long = 0
        Try
            ' If an exception occurs, the loop stops at that glyph, and every later glyph keeps
            ' the undefined defaults set by Init.
            For n As Integer = 0 To 93
                ' When the source treats upper and lower case as equal, one range is skipped here
                ' and copied after the loop. With UpperCase, indices 64 to 89 ('a' to 'z') are
                ' skipped; with LowerCase, indices 32 to 57 ('A' to 'Z') are skipped.
                If fnt.UpperEqLower And ((fnt.AllCase = eLetterCase.UpperCase And (n >= 64 And n <= 89)) Or (fnt.AllCase = eLetterCase.LowerCase And (n >= 32 And n <= 57))) Then
                Else
                    Chars(n).Character = Chr(n + 33)
                    If fnt.Characters(n).Defined Then
                        ' The glyph starts at the running offset, and its own byte count starts
                        ' again from zero.
                        Offs = LastOff
                        cnt = 0
                        Dim maxheight As Byte = 0
                        Dim maxwidth As Byte = 0
                        Dim actheight As Byte = 0
                        Dim actwidth As Byte = 0
                        Dim blank As Boolean = False
                        Dim x As Integer = 0
                        Dim y As Integer = 0
                        Dim line As Boolean = True
                        maxheight = fnt.Characters(n).MaxHeight
                        maxwidth = fnt.Characters(n).MaxWidth
                        ' Wider than 30 cells: counts leading columns, up to maxwidth-30 of them,
                        ' in which every row's cell reports isInit. That count becomes actwidth,
                        ' the column skip used when copying. For example, with maxwidth 34 and the
                        ' first 2 columns fully set, copying starts at source column 2 and the
                        ' width is clamped to 30.
                        If (maxwidth > 30) Then
                            blank = False
                            ' The body runs once, because blank is set True at its end.
                            Do
                                For x = 0 To maxwidth - 30 - 1
                                    line = True
                                    For y = 0 To maxheight - 1
                                        If fnt.Characters(n).CharData(y)(x).isInit = False Then line = False
                                    Next
                                    If line = False Then Exit For
                                    actwidth += 1
                                Next
                                blank = True
                            Loop Until blank = True
                            maxwidth = 30
                        End If
                        ' Same trim for height, counting leading rows that are fully set across
                        ' the already clamped width. The result goes to actheight and the height
                        ' is clamped to 12.
                        If maxheight > 12 Then

                            blank = False
                            Do
                                For y = 0 To maxheight - 12 - 1
                                    line = True
                                    For x = 0 To maxwidth - 1
                                        If fnt.Characters(n).CharData(y)(x).isInit = False Then line = False
                                    Next
                                    If line = False Then Exit For
                                    actheight += 1
                                Next
                                blank = True
                            Loop Until blank = True
                            maxheight = 12
                        End If
                        ' Replaces the Init entry with a chardef of the clamped size. ResizeData
                        ' then shrinks the grid to MaxWidth by ActualHeight when the width is
                        ' under 30.
                        Chars(n) = New chardef(Chr(n + 33), Offs, maxwidth, maxheight)
                        Chars(n).ActualHeight = maxheight
                        Chars(n).MaxHeight = maxheight
                        Chars(n).MaxWidth = maxwidth
                        Chars(n).Offset = Offs
                        Chars(n).ResizeData()
                        For y = 1 To Chars(n).MaxHeight
                            For x = 1 To Chars(n).MaxWidth
                                ' The target grid is 1-based, with row 0 and column 0 left unused.
                                ' The source is 0-based, indexed row then column, and shifted by
                                ' the cropped leading rows and columns.
                                Dim tc As ScreenChar = fnt.Characters(n).CharData(y - 1 + actheight)(x - 1 + actwidth)
                                Chars(n).CharData(x, y) = New CharDataChar
                                Chars(n).CharData(x, y).Character = 32
                                Chars(n).CharData(x, y).ForeColor = eColor.Gray
                                Chars(n).CharData(x, y).BackColor = eColor.Black

                                ' Hard spaces and end markers stay as a gray-on-black space and
                                ' add nothing to the byte count.
                                If tc.DosChar = ANSI_Viewer.Fonts.FntMgr.HardSpace Or tc.DosChar = ANSI_Viewer.Fonts.FntMgr.EndMarker Then
                                    Continue For
                                Else
                                    Chars(n).CharData(x, y).Character = tc.DosChar
                                    cnt += 1
                                    ' Type was set from the source font type above, so only colour
                                    ' fonts copy colours and count the extra attribute byte.
                                    If Me.Type = eFontType.Color Then
                                        Chars(n).CharData(x, y).ForeColor = tc.ForeColor
                                        Chars(n).CharData(x, y).BackColor = tc.BackColor
                                        cnt += 1 'also count color values
                                    End If
                                End If
                            Next
                            ' One byte per row for the row separator.
                            cnt += 1 'also count the CR's somehow
                        Next
                        cnt += 1 'also count the font close
                        ' Example: a 2 by 1 colour glyph with both cells set gives 4 cell bytes,
                        ' plus 1 row byte, plus 1 close byte, so cnt is 6, and the next defined
                        ' glyph starts at Offs+6.
                        LastOff = Offs + cnt
                    Else
                        ' &HFFFF is the undefined-glyph sentinel.
                        Chars(n).Offset = &HFFFF
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        ' Fills the skipped lowercase entries from the uppercase entry 32 places below.
        If fnt.UpperEqLower And fnt.AllCase = eLetterCase.UpperCase Then
            For n As Integer = 64 To 89
                Chars(n).Character = Chr(n + 33)
                Chars(n).ActualHeight = Chars(n - 32).ActualHeight
                Chars(n).MaxHeight = Chars(n - 32).MaxHeight
                Chars(n).MaxWidth = Chars(n - 32).MaxWidth
                Chars(n).Offset = Chars(n - 32).Offset
                ' The array is assigned by reference, so the lowercase and uppercase entries share
                ' one cell grid, and a change to one shows in both.
                Chars(n).CharData = Chars(n - 32).CharData
            Next
        End If
        ' Mirror case: the skipped uppercase entries are filled from the lowercase entry 32 places
        ' above.
        If fnt.UpperEqLower And fnt.AllCase = eLetterCase.LowerCase Then
            For n As Integer = 32 To 57
                Chars(n).Character = Chr(n + 33)
                Chars(n).ActualHeight = Chars(n + 32).ActualHeight
                Chars(n).MaxHeight = Chars(n + 32).MaxHeight
                Chars(n).MaxWidth = Chars(n + 32).MaxWidth
                Chars(n).Offset = Chars(n + 32).Offset
                Chars(n).CharData = Chars(n + 32).CharData
            Next
        End If
    End Sub

    ''' <summary>
    ''' The 16 text-mode colours. toByteArray writes each as one hex digit.
    ''' </summary>
    <Serializable()> _
    Public Enum eColor
        Black = 0
        DarkBlue = 1
        DarkGreen = 2
        DarkCyan = 3
        DarkRed = 4
        DarkMagenta = 5
        Brown = 6
        Gray = 7
        DarkGray = 8
        Blue = 9
        Green = 10
        Cyan = 11
        Red = 12
        Magenta = 13
        Yellow = 14
        White = 15
    End Enum
    ''' <summary>
    ''' The numeric value is written as the font type byte in the header.
    ''' </summary>
    <Serializable()> _
    Public Enum eFontType
        Color = 2
        Block = 1
        Outline = 0
    End Enum
    ''' <summary>
    ''' One glyph: its size, its data offset and a cell grid addressed (x, y).
    ''' </summary>
    <Serializable()> _
    Public Class chardef
        Public Sub New()
            m_Character = Nothing
            m_MaxWidth = 0
            m_MaxHeight = 0
            m_ActualHeight = 0
            m_Offset = &HFFFF
            ' Bounds 30 and 12 give a 31 by 13 grid. Every cell is created here, so readers never
            ' meet Nothing cells in a fresh glyph.
            ReDim m_CharData(30, 12)
            For n As Integer = 0 To UBound(m_CharData, 1)
                For n2 As Integer = 0 To UBound(m_CharData, 2)
                    If m_CharData(n, n2) Is Nothing Then m_CharData(n, n2) = New CharDataChar
                Next
            Next
        End Sub
        Public Sub New(ByVal c As Char, ByVal offs As Integer, Optional maxw As Byte = 0, Optional maxh As Byte = 0)
            m_Character = c
            m_Offset = offs
            m_MaxWidth = maxw
            m_MaxHeight = maxh
            m_ActualHeight = maxh
            ReDim m_CharData(30, 12)
            For n As Integer = 0 To UBound(m_CharData, 1)
                For n2 As Integer = 0 To UBound(m_CharData, 2)
                    If m_CharData(n, n2) Is Nothing Then m_CharData(n, n2) = New CharDataChar
                Next
            Next

        End Sub


        ''' <summary>
        ''' Shrinks the grid to fit the glyph. ActualHeight falls back to MaxHeight when it is 0.
        ''' Example: MaxWidth 8 and ActualHeight 5 give a new 9 by 6 array, with overlapping cells
        ''' copied and the rest new.
        ''' </summary>
        Public Sub ResizeData()
            Dim x As Integer = UBound(m_CharData, 1)
            Dim y As Integer = UBound(m_CharData, 2)
            If m_ActualHeight = 0 Then m_ActualHeight = m_MaxHeight
            ' A narrower width needs a new array, because ReDim Preserve can change only the last
            ' dimension. The other branches keep width 30 and trim only the height.
            If m_MaxWidth < 30 Then
                Dim tempchars(m_MaxWidth, m_ActualHeight) As CharDataChar
                For n As Integer = 0 To m_ActualHeight
                    For n2 As Integer = 0 To m_MaxWidth
                        Try
                            If UBound(m_CharData, 1) >= n2 And UBound(m_CharData, 2) >= n Then
                                tempchars(n2, n) = m_CharData(n2, n)
                            Else
                                tempchars(n2, n) = New CharDataChar
                            End If
                        Catch ex As Exception

                        End Try

                    Next
                Next
                m_CharData = tempchars.Clone
                tempchars = Nothing
            ElseIf m_ActualHeight < 12 Then
                ' Keeps the existing cells and drops rows above ActualHeight.
                ReDim Preserve m_CharData(30, m_ActualHeight)
            Else
                ReDim Preserve m_CharData(30, 12)
            End If
            ' Only when the bounds changed are any Nothing cells replaced with blank cells.
            If UBound(m_CharData, 1) <> x Or UBound(m_CharData, 2) <> y Then
                For n As Integer = 0 To UBound(m_CharData, 1)
                    For n2 As Integer = 0 To UBound(m_CharData, 2)
                        If m_CharData(n, n2) Is Nothing Then m_CharData(n, n2) = New CharDataChar
                    Next
                Next

            End If
        End Sub


        Private m_Character As Char = Nothing
        <Browsable(True)> _
        <EditorBrowsable(EditorBrowsableState.Always)> _
        <Description("Character which is defined")> _
        <Category("Content")> _
        <XmlAttribute(AttributeName:="C")> _
        <SoapAttribute(AttributeName:="C")> Public Property Character() As Char
            Set(ByVal value As Char)
                If m_Character.Equals(value) Then
                Else
                    m_Character = value
                End If
            End Set
            Get
                Return m_Character
            End Get
        End Property
        Public Function ShouldSerializeChar() As Boolean
            If m_Character = "" Then
                Return False
            Else
                Return True
            End If
        End Function
        Public Sub ResetChar()
            Character = Nothing
        End Sub
        Private m_Offset As Integer = &HFFFF
        <Browsable(True)> _
        <EditorBrowsable(EditorBrowsableState.Always)> _
        <Description("Address Offset Where Character Data Start")> _
        <Category("Content")> _
        <XmlAttribute(AttributeName:="OFF")> _
        <SoapAttribute(AttributeName:="OFF")> Public Property Offset() As Integer
            Set(ByVal value As Integer)
                If m_Offset.Equals(value) Then
                Else
                    m_Offset = value
                End If
            End Set
            Get
                Return m_Offset
            End Get
        End Property
        ''' <summary>
        ''' Follows the ShouldSerialize and Reset pattern used by property grids and XmlSerializer.
        ''' The sentinel counts as the default, so undefined glyphs omit OFF.
        ''' </summary>
        Public Function ShouldSerializeOffset() As Boolean
            If m_Offset = &HFFFF Then
                Return False
            Else
                Return True
            End If
        End Function
        Public Sub ResetOffset()
            Offset = &HFFFF
        End Sub
        Private m_MaxWidth As Byte = 0
        <Browsable(True)> _
        <EditorBrowsable(EditorBrowsableState.Always)> _
        <Description("Maximum Display Width")> _
        <Category("Content")> _
        <XmlAttribute(AttributeName:="MW")> _
        <SoapAttribute(AttributeName:="MW")> Public Property MaxWidth() As Byte
            Set(ByVal value As Byte)
                If m_MaxWidth.Equals(value) Then
                Else
                    m_MaxWidth = value
                End If
            End Set
            Get
                Return m_MaxWidth
            End Get
        End Property
        Public Function ShouldSerializeMaxWidth() As Boolean
            If m_MaxWidth = 0 Then
                Return False
            Else
                Return True
            End If
        End Function
        Public Sub ResetMaxWidth()
            MaxWidth = 0
        End Sub
        Private m_MaxHeight As Byte = 0
        <Browsable(True)> _
        <EditorBrowsable(EditorBrowsableState.Always)> _
        <Description("Maximum Display Height")> _
        <Category("Content")> _
        <XmlAttribute(AttributeName:="MH")> _
        <SoapAttribute(AttributeName:="MH")> Public Property MaxHeight() As Byte
            Set(ByVal value As Byte)
                If m_MaxHeight.Equals(value) Then
                Else
                    m_MaxHeight = value
                End If
            End Set
            Get
                Return m_MaxHeight
            End Get
        End Property
        Public Function ShouldSerializeMaxHeight() As Boolean
            If m_MaxHeight = 0 Then
                Return False
            Else
                Return True
            End If
        End Function
        Public Sub ResetMaxHeight()
            MaxHeight = 0
        End Sub
        Private m_ActualHeight As Byte = 0
        <Browsable(True)> _
        <EditorBrowsable(EditorBrowsableState.Always)> _
        <Description("Actual Max Character Height")> _
        <Category("Content")> _
        <XmlAttribute(AttributeName:="AH")> _
        <SoapAttribute(AttributeName:="AH")> Public Property ActualHeight() As Byte
            Set(ByVal value As Byte)
                If m_ActualHeight.Equals(value) Then
                Else
                    m_ActualHeight = value
                End If
            End Set
            Get
                Return m_ActualHeight
            End Get
        End Property
        Public Function ShouldSerializeActualHeight() As Boolean
            If m_ActualHeight = 0 Then
                Return False
            Else
                Return True
            End If
        End Function
        Public Sub ResetActualHeight()
            ActualHeight = 0
        End Sub
        ''' <summary>
        ''' The grid is indexed (x, y). Cell 0 in each dimension is not used by the converter or by
        ''' toByteArray, which both start at 1.
        ''' </summary>
        Private m_CharData(,) As CharDataChar
        <XmlElement(ElementName:="CHRD")> _
        <SoapElement(ElementName:="CHRD")> Public Property CharData() As CharDataChar(,)
            Get
                Return m_CharData
            End Get
            Set(ByVal value As CharDataChar(,))
                m_CharData = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' One cell of a glyph. A Character of 0 ends a row when toByteArray writes the glyph.
    ''' </summary>
    <Serializable()> _
    Public Class CharDataChar
        <SoapAttribute("FC")> <XmlAttribute("FC")> Public Property ForeColor As eColor = eColor.Gray
        <SoapAttribute("BC")> <XmlAttribute("BC")> Public Property BackColor As eColor = eColor.Black
        <XmlAttribute("C")> <SoapAttribute("C")> Public Property Character As Byte = 0
        Public Sub New()
            Character = 0
            ForeColor = eColor.Gray
            BackColor = eColor.Black
        End Sub
        Public Sub New(ByVal c As Byte, Optional FC As eColor = eColor.Gray, Optional BC As eColor = eColor.Black)
            ForeColor = FC
            BackColor = BC
            Character = c
        End Sub
    End Class
    ''' <summary>
    ''' 94 entries, indices 0 to 93, where index n holds Chr(n+33). All loops over Chars assume this
    ''' length.
    ''' </summary>
    Private m_Chars(93) As chardef
    Private m_Title As String = "" 'NOSONAR
    Private m_Tabs As Integer = 0 'NOSONAR
    Private m_Type As eFontType = eFontType.Color 'NOSONAR
    ''' <summary>
    ''' Must run before any code indexes Chars. Each constructor calls it so that every slot holds a
    ''' glyph with the &amp;HFFFF offset.
    ''' </summary>
    Private Sub Init()
        For i As Integer = 0 To 93
            m_Chars(i) = New chardef((Chr(i + 33)), &HFFFF)
        Next
    End Sub
    <XmlAttribute(AttributeName:="HS")> <SoapAttribute(AttributeName:="HS")> Public Property HdrStart() As Long
        Get
            Return _HdrStart
        End Get
        Set(value As Long)
            _HdrStart = value
        End Set
    End Property
    <XmlAttribute("HE")> <SoapAttribute("HE")> Public Property HdrEnd() As Long
        Get
            Return _HdrEnd
        End Get
        Set(value As Long)
            _HdrEnd = value
        End Set
    End Property
    <SoapAttribute("DS")> <XmlAttribute("DS")> Public Property DataStart() As Long
        Get
            Return _DataStart
        End Get
        Set(value As Long)
            _DataStart = value
        End Set
    End Property
    <XmlAttribute("DE")> <SoapAttribute("DE")> Public Property DataEnd() As Long
        Get
            Return _DataEnd
        End Get
        Set(value As Long)
            _DataEnd = value
        End Set
    End Property
    Private _HdrStart As Long = 0
    Private _HdrEnd As Long = 0
    Private _DataStart As Long = 0
    Private _DataEnd As Long = 0
    ''' <summary>
    ''' Writes the font as a byte array: a fixed 20-byte prefix, a 213-byte header and then the
    ''' glyph data.
    ''' </summary>
    Public Function toByteArray() As Byte()
        With Me
            ' These are the offsets actually written. They start as &HFFFF so that undefined
            ' glyphs are written as &HFFFF.
            Dim Offsets() As Integer
            ReDim Offsets(93)
            For n As Integer = 0 To 93
                Offsets(n) = &HFFFF
            Next
            Dim foff As Integer = 0
            Dim fnt_before As Boolean = True
            Dim fntdata As String = ""
            For n As Integer = 0 To 93
                ' Glyphs that already got an offset through sharing below are skipped, so shared
                ' data is written only once.
                If .Chars(n).Offset <> &HFFFF And Offsets(n) = &HFFFF Then
                    Offsets(n) = foff
                    ' Width and height are written as two hex digits each, forming a 2-byte glyph
                    ' prefix that is counted in foff.
                    fntdata &= Microsoft.VisualBasic.Right("0" & Hex(.Chars(n).MaxWidth).ToString.ToUpper, 2)
                    fntdata &= Microsoft.VisualBasic.Right("0" & Hex(.Chars(n).MaxHeight).ToString.ToUpper, 2)
                    foff += 2
                    For y As Integer = 1 To .Chars(n).ActualHeight
                        For x As Integer = 1 To .Chars(n).MaxWidth
                            ' A missing cell, or a cell whose character is 0, ends the current
                            ' row. Setting x past MaxWidth ends the inner loop.
                            If .Chars(n).CharData(x, y) Is Nothing Then
                                x = .Chars(n).MaxWidth + 1
                            ElseIf .Chars(n).CharData(x, y).Character = 0 Then
                                x = .Chars(n).MaxWidth + 1
                            Else
                                fntdata &= Microsoft.VisualBasic.Right("00" & Hex(.Chars(n).CharData(x, y).Character).ToString.ToUpper, 2)
                                foff += 1
                                If .Type = eFontType.Color Then
                                    'if block font, color not necessary
                                    fntdata &= Hex(.Chars(n).CharData(x, y).BackColor).ToString.ToUpper
                                    ' Hex of a colour from 0 to 15 is one digit, so back and fore
                                    ' colours pack into one attribute byte, background in the high
                                    ' nibble. Example: Blue on Black gives "09".
                                    fntdata &= Hex(.Chars(n).CharData(x, y).ForeColor).ToString.ToUpper
                                    foff += 1
                                End If
                            End If
                        Next
                        ' 0D is written only between rows, not after the last row.
                        If y <> .Chars(n).ActualHeight Then
                            fntdata &= "0D"
                            foff += 1
                        End If
                    Next
                    ' The 00 byte closes the glyph. Example: a 2 by 1 colour glyph gives 2+4+1 = 7
                    ' bytes, so the next glyph starts at foff 7.
                    fntdata &= "00"
                    foff += 1
                    ' Any later glyph with the same stored Offset, such as the case-copied
                    ' letters, reuses this glyph's written offset instead of getting its own data.
                    If n < 93 Then
                        For zo As Integer = n + 1 To 93
                            If .Chars(n).Offset = .Chars(zo).Offset Then
                                Offsets(zo) = Offsets(n)
                            End If
                        Next
                    End If
                End If
            Next

            ' Header layout: bytes 0 and 1 are the magic ID; byte 4 is the title length, at most
            ' 12; the ASCII title starts at byte 5; byte 21 is the type; byte 22 is Tabs+1; bytes
            ' 23 and 24 hold foff as a little-endian word; and the 94 offsets follow.
            Dim t1 As Byte()
            'convert data to bytearray (fntdata)
            t1 = BinFunctions.ConvertHexToByteArray(fntdata)
            'build header
            Dim fh(212) As Byte
            'magic ID
            fh(0) = &H55
            fh(1) = &HAA
            'ID
            fh(2) = 0
            fh(3) = &HFF
            'TitleLen
            fh(4) = CByte(Left(.Title, 12).Length)
            'Title
            BinFunctions.UpdateByteArray(fh, BinFunctions.ConvertStringToByteArray(Left(.Title, 12), "ascii"), 5)
            'type
            fh(21) = .Type
            'spacing
            fh(22) = (.Tabs + 1)
            ' datalen
            BinFunctions.UpdateByteArray(fh, BinFunctions.ConvertWordToByteLE(CUShort(foff)), 23)
            'offsets
            For n As Integer = 0 To 93
                ' Each offset is a little-endian 16-bit word. The last one, for n = 93, lands at
                ' 25+186 = 211, so it fills bytes 211 and 212, the end of fh.
                BinFunctions.UpdateByteArray(fh, BinFunctions.ConvertWordToByteLE(CUShort(Offsets(n))), 25 + n * 2)
            Next
            ' The header is passed first and the glyph data second. The byte count is 213 + foff.
            t1 = BinFunctions.MergeByteArrays(fh, t1)
            ' A fixed 20-byte prefix goes in front of the header.
            Dim fhh() As Byte = {19, 84, 104, 101, 68, 114, 97, 119, 32, 70, 79, 78, 84, 83, 32, 102, 105, 108, 101, 26}
            t1 = BinFunctions.MergeByteArrays(fhh, t1)
            Return t1
        End With
    End Function
    ''' <summary>
    ''' Returns a 94-character string with one position per glyph: the character if it is defined,
    ''' or Chr(183) if it is not.
    ''' </summary>
    Public ReadOnly Property UsedChars() As String
        Get
            Dim s As String = "" 'NOSONAR
            For n As Integer = 0 To 93
                If m_Chars(n).Offset <> &HFFFF Then
                    s &= m_Chars(n).Character
                Else
                    s &= Chr(183)
                End If
            Next
            Return s

        End Get
    End Property
    ''' <summary>
    ''' The setter replaces the whole array. Other code indexes 0 to 93, so a replacement needs 94
    ''' entries.
    ''' </summary>
    <XmlElement(ElementName:="CHRS")> _
    <SoapElement(ElementName:="CHRS")> Public Property Chars() As chardef()
        Get
            Return m_Chars
        End Get
        Set(ByVal value As chardef())
            m_Chars = value
        End Set
    End Property
    <XmlAttribute(AttributeName:="TITLE")> _
    <SoapAttribute(AttributeName:="TITLE")> Public Property Title() As String
        Set(value As String)
            m_Title = value
        End Set
        Get
            Return m_Title
        End Get
    End Property
    ''' <summary>
    ''' The header stores Tabs+1. The AnsiFont constructor fills this from LetterSpacing.
    ''' </summary>
    <XmlAttribute(AttributeName:="TB")> _
    <SoapAttribute(AttributeName:="TB")> Public Property Tabs() As Integer
        Set(value As Integer)
            m_Tabs = value
        End Set
        Get
            Return m_Tabs
        End Get
    End Property
    <XmlAttribute(AttributeName:="TYP")> _
    <SoapAttribute(AttributeName:="TYP")> Public Property Type() As eFontType
        Set(value As eFontType)
            m_Type = value
        End Set
        Get
            Return m_Type
        End Get
    End Property
End Class
