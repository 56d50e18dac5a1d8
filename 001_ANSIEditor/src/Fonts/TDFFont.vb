' Models a font of 94 glyphs, '!' through '~', and encodes it into a binary byte layout. TDFFont
' owns an array of chardef entries. Each entry holds a grid of CharDataChar cells, which are a
' byte character plus 4-bit fore and back colours, and an Offset of &HFFFF marks the glyph as
' undefined. The AnsiFont constructor crops each glyph to at most 30 by 12 cells and copies cells
' into 1-based grid positions after ResizeData. It also links case-shared letters to one grid.
' toByteArray walks the glyphs in order, encodes each distinct Offset once, and prefixes a fixed
' signature and a 213-byte table of sizes and little-endian glyph pointers.
Imports System.ComponentModel
Imports ANSI_Editor.Bin

Namespace Fonts
<Serializable()> _
Public Class TDFFont

    ''' <summary>
    ''' Sixteen text-mode colours. toByteArray writes each value as a single hex digit, so values
    ''' must stay within 0 to 15 to fit one nibble.
    ''' </summary>
    <Serializable()> _
Public Enum eColor As Integer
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
    ''' One glyph: its character, where its data starts, its declared size and a cell grid. The grid
    ''' is addressed CharData(column, row) with data at 1-based positions, so index 0 in each
    ''' dimension stays unused by the converter and the encoder.
    ''' </summary>
    <Serializable()> _
Public Class chardef

#Region "Serializable Properties"

        Private m_CharData(,) As CharDataChar

        <System.Xml.Serialization.SoapElement("CHRD")> _
        <System.Xml.Serialization.XmlElement("CHRD")> _
        Public Property CharData() As CharDataChar(,)
            Get
                Return m_CharData
            End Get
            Set(ByVal value As CharDataChar(,))
                m_CharData = value
            End Set
        End Property

        Private m_Character As Char = Chr(0)

        <System.Xml.Serialization.XmlAttribute("C")> _
        <System.Xml.Serialization.SoapAttribute("C")> _
        <Category("Content"), _
        Description("Character which is defined"), _
        EditorBrowsable(EditorBrowsableState.Always), _
        Browsable(True)> _
        Public Property Character() As Char
            Get
                Return m_Character
            End Get
            Set(ByVal Value As Char)
                If Not m_Character.Equals(Value) Then
                    m_Character = Value
                End If
            End Set
        End Property

        Public Function ShouldSerializeChar() As Boolean
            If m_Character = "" Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Sub ResetChar()
            Me.Character = vbNullChar
        End Sub

        ''' <summary>
        ''' &amp;HFFFF is the sentinel for an undefined glyph. UsedChars, toByteArray and
        ''' ShouldSerializeOffset all test for it.
        ''' </summary>
        Private m_Offset As Integer = &HFFFF

        <System.Xml.Serialization.XmlAttribute("OFF")> _
        <System.Xml.Serialization.SoapAttribute("OFF")> _
        <Category("Content"), _
        Description("Address Offset Where Character Data Start"), _
        EditorBrowsable(EditorBrowsableState.Always), _
        Browsable(True)> _
        Public Property Offset() As Integer
            Get
                Return m_Offset
            End Get
            Set(ByVal Value As Integer)
                If Not m_Offset.Equals(Value) Then
                    m_Offset = Value
                End If
            End Set
        End Property

#Region "Must Serialize Property Functions"
        ''' <summary>
        ''' Leaves Offset out of serialized output while it still holds the undefined sentinel.
        ''' </summary>
        Public Function ShouldSerializeOffset() As Boolean
            If m_Offset = &HFFFF Then
                Return False
            Else
                Return True
            End If


        End Function

        Public Sub ResetOffset()
            Me.Offset = &HFFFF
        End Sub
#End Region

        ''' <summary>
        ''' Declared width in cells. After ResizeData it is also the upper index of the grid's first
        ''' dimension.
        ''' </summary>
        Private m_MaxWidth As Byte = 0

        <System.Xml.Serialization.XmlAttribute("MW")> _
        <System.Xml.Serialization.SoapAttribute("MW")> _
        <Category("Content"), _
        Description("Maximum Display Width"), _
        EditorBrowsable(EditorBrowsableState.Always), _
        Browsable(True)> _
        Public Property MaxWidth() As Byte
            Get
                Return m_MaxWidth
            End Get
            Set(ByVal Value As Byte)
                If Not m_MaxWidth.Equals(Value) Then
                    m_MaxWidth = Value
                End If
            End Set
        End Property

#Region "Must Serialize Property Functions"
        ''' <summary>
        ''' Zero is the unset width, so it is omitted when serializing.
        ''' </summary>
        Public Function ShouldSerializeMaxWidth() As Boolean
            If m_MaxWidth = 0 Then
                Return False
            Else
                Return True
            End If


        End Function

        Public Sub ResetMaxWidth()
            Me.MaxWidth = 0
        End Sub
#End Region

        Private m_MaxHeight As Byte = 0

        <System.Xml.Serialization.XmlAttribute("MH")> _
        <System.Xml.Serialization.SoapAttribute("MH")> _
        <Category("Content"), _
        Description("Maximum Display Height"), _
        EditorBrowsable(EditorBrowsableState.Always), _
        Browsable(True)> _
        Public Property MaxHeight() As Byte
            Get
                Return m_MaxHeight
            End Get
            Set(ByVal Value As Byte)
                If Not m_MaxHeight.Equals(Value) Then
                    m_MaxHeight = Value
                End If
            End Set
        End Property

#Region "Must Serialize Property Functions"
        Public Function ShouldSerializeMaxHeight() As Boolean
            If m_MaxHeight = 0 Then
                Return False
            Else
                Return True
            End If


        End Function

        Public Sub ResetMaxHeight()
            Me.MaxHeight = 0
        End Sub
#End Region

        ''' <summary>
        ''' Rows actually stored and encoded. toByteArray loops rows over this value, while it
        ''' writes MaxHeight into the glyph's size bytes.
        ''' </summary>
        Private m_ActualHeight As Byte = 0

        <System.Xml.Serialization.XmlAttribute("AH")> _
        <System.Xml.Serialization.SoapAttribute("AH")> _
        <Category("Content"), _
        Description("Actual Max Character Height"), _
        EditorBrowsable(EditorBrowsableState.Always), _
        Browsable(True)> _
        Public Property ActualHeight() As Byte
            Get
                Return m_ActualHeight
            End Get
            Set(ByVal Value As Byte)
                If Not m_ActualHeight.Equals(Value) Then
                    m_ActualHeight = Value
                End If
            End Set
        End Property

#Region "Must Serialize Property Functions"
        Public Function ShouldSerializeActualHeight() As Boolean
            If m_ActualHeight = 0 Then
                Return False
            Else
                Return True
            End If


        End Function

        Public Sub ResetActualHeight()
            Me.ActualHeight = 0
        End Sub
#End Region

#End Region

        ''' <summary>
        ''' Starts as an undefined glyph with a 31 by 13 grid (indices 0..30 and 0..12). That is
        ''' room for a 30 by 12 glyph at 1-based positions.
        ''' </summary>
        Public Sub New()
            m_Character = vbNullChar
            m_MaxWidth = 0
            m_MaxHeight = 0
            m_ActualHeight = 0
            m_Offset = 65535

            ReDim m_CharData(30, 12)
        End Sub

        ''' <summary>
        ''' Reshapes the grid to match the size properties. ReDim Preserve can only change the last
        ''' dimension, so a width under 30 needs a fresh array with overlapping cells copied over,
        ''' and at full width only the row count changes. Example: MaxWidth 5 and ActualHeight 3
        ''' give a 6 by 4 array (0..5, 0..3), enough for cells (1..5, 1..3).
        ''' </summary>
        Public Sub ResizeData()
            ' An unset height takes the declared MaxHeight before the grid is sized.
            If Me.m_ActualHeight = 0 Then
                Me.m_ActualHeight = Me.m_MaxHeight
            End If

            If Me.m_MaxWidth < 30 Then
                Dim newChars(,) As CharDataChar
                ReDim newChars(Me.m_MaxWidth, Me.m_ActualHeight)
                Dim x As Integer, y As Integer
                For y = 0 To Me.m_ActualHeight
                    For x = 0 To Me.m_MaxWidth
                        Try
                            ' Cells inside the old bounds keep their object. New positions get a
                            ' default cell with character 0, gray on black.
                            If UBound(Me.m_CharData, 1) >= x And UBound(Me.m_CharData, 2) >= y Then
                                newChars(x, y) = Me.m_CharData(x, y)
                            Else
                                newChars(x, y) = New CharDataChar
                            End If
                        Catch ex As Exception

                        End Try

                    Next
                Next
                ' Clone of an array is shallow, so the cell objects are carried over rather than
                ' copied.
                Me.m_CharData = newChars.Clone
                newChars = Nothing
            ElseIf Me.m_ActualHeight < 12 Then
                ReDim Preserve Me.m_CharData(30, Me.m_ActualHeight)
            Else
                ReDim Preserve Me.m_CharData(30, 12)
            End If
        End Sub


        ''' <summary>
        ''' Unlike New(), ActualHeight starts equal to maxh. The grid is still allocated at the full
        ''' 31 by 13 until ResizeData is called.
        ''' </summary>
        Public Sub New(ByVal c As Char, ByVal offs As Integer, Optional ByVal maxw As Byte = 0, Optional ByVal maxh As Byte = 0)
            m_Character = c
            m_Offset = offs

            m_MaxWidth = maxw
            m_MaxHeight = maxh
            m_ActualHeight = maxh

            ReDim m_CharData(30, 12)

        End Sub


    End Class

    ''' <summary>
    ''' One cell: a byte-sized display character and its colours. When encoding, toByteArray treats
    ''' a Character of 0 as the end of its row.
    ''' </summary>
    <Serializable()> _
    Public Class CharDataChar

#Region "Serializable Properties"

        Private _ForeColor As eColor = eColor.Gray

        <System.Xml.Serialization.SoapAttribute("FC")> _
        <System.Xml.Serialization.XmlAttribute("FC")> _
        Public Property ForeColor() As eColor
            Get
                Return _ForeColor
            End Get
            Set(ByVal value As eColor)
                _ForeColor = value
            End Set
        End Property

        Private _BackColor As eColor = eColor.Black

        <System.Xml.Serialization.XmlAttribute("BC")> _
        <System.Xml.Serialization.SoapAttribute("BC")> _
        Public Property BackColor() As eColor
            Get
                Return _BackColor
            End Get
            Set(ByVal value As eColor)
                _BackColor = value
            End Set
        End Property

        Private _Character As Byte = 0

        <System.Xml.Serialization.XmlAttribute("C")> _
        <System.Xml.Serialization.SoapAttribute("C")> _
        Public Property Character() As Byte
            Get
                Return _Character
            End Get
            Set(ByVal value As Byte)
                _Character = value
            End Set
        End Property

#End Region

        Public Sub New()
            Me.Character = 0
            Me.ForeColor = eColor.Gray
            Me.BackColor = eColor.Black

        End Sub

        Public Sub New(ByVal c As Byte, Optional ByVal FC As TDFFont.eColor = eColor.Gray, Optional ByVal BC As TDFFont.eColor = eColor.Black)
            Me.ForeColor = FC
            Me.BackColor = BC
            Me.Character = c
        End Sub
    End Class

    ''' <summary>
    ''' The numeric values are written unchanged into byte 21 of the encoded header.
    ''' </summary>
    <Serializable()> _
    Public Enum eFontType
        Outline = 0
        Block = 1
        Color = 2
    End Enum

#Region "Serializable Properties"
    Private _HdrStart As Long

    <System.Xml.Serialization.SoapAttribute("HS")> _
    <System.Xml.Serialization.XmlAttribute("HS")> _
    Public Property HdrStart() As Long
        Get
            Return _HdrStart
        End Get
        Set(ByVal value As Long)
            _HdrStart = value
        End Set
    End Property

    Private _HdrEnd As Long

    <System.Xml.Serialization.XmlAttribute("HE")> _
    <System.Xml.Serialization.SoapAttribute("HE")> _
    Public Property HdrEnd() As Long
        Get
            Return _HdrEnd
        End Get
        Set(ByVal value As Long)
            _HdrEnd = value
        End Set
    End Property

    Private _DataStart As Long

    <System.Xml.Serialization.XmlAttribute("DS")> _
    <System.Xml.Serialization.SoapAttribute("DS")> _
    Public Property DataStart() As Long
        Get
            Return _DataStart
        End Get
        Set(ByVal value As Long)
            _DataStart = value
        End Set
    End Property

    Private _DataEnd As Long

    <System.Xml.Serialization.XmlAttribute("DE")> _
    <System.Xml.Serialization.SoapAttribute("DE")> _
    Public Property DataEnd() As Long
        Get
            Return _DataEnd
        End Get
        Set(ByVal value As Long)
            _DataEnd = value
        End Set
    End Property

    ''' <summary>
    ''' Slot i holds the glyph for character code i + 33, so slots 0..93 cover '!' (33) to '~'
    ''' (126). Slot 32 is 'A' and slot 64 is 'a', the pairing the case-sharing code relies on.
    ''' </summary>
    Private m_Chars(93) As chardef


    ''' <summary>
    ''' Builds a 94-character map where defined glyphs show their own character and undefined ones
    ''' show Chr(183) as a filler. Every slot must hold a chardef, or reading Offset throws.
    ''' </summary>
    Public ReadOnly Property UsedChars() As String
        Get
            Dim r As String = ""
            For i As Integer = 0 To 93
                If Not (m_Chars(i).Offset = &HFFFF) Then
                    r &= m_Chars(i).Character
                Else
                    r &= Chr(183)
                End If
            Next

            Return r
        End Get
    End Property

    <System.Xml.Serialization.SoapElement("CHRS")> _
   <System.Xml.Serialization.XmlElement("CHRS")> _
    Public Property Chars() As chardef()
        Get
            Return m_Chars
        End Get
        Set(ByVal value As chardef())

            m_Chars = value
        End Set
    End Property

    ''' <summary>
    ''' Encoded as up to 16 bytes, though the AnsiFont constructor keeps only 12 characters.
    ''' </summary>
    Private m_Title As String = ""

    <System.Xml.Serialization.XmlAttribute("TITLE")> _
    <System.Xml.Serialization.SoapAttribute("TITLE")> _
    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal Value As String)


            m_Title = Value

        End Set
    End Property

    ''' <summary>
    ''' Letter spacing taken from the AnsiFont. toByteArray stores it plus one.
    ''' </summary>
    Private m_Tabs As Integer = 0

    <System.Xml.Serialization.SoapAttribute("TB")> _
    <System.Xml.Serialization.XmlAttribute("TB")> _
    Public Property Tabs() As Integer
        Get
            Return m_Tabs
        End Get
        Set(ByVal Value As Integer)

            m_Tabs = Value

        End Set
    End Property

    Private m_Type As eFontType = eFontType.Color

    <System.Xml.Serialization.SoapAttribute("TYP")> _
    <System.Xml.Serialization.XmlAttribute("TYP")> _
    Public Property Type() As eFontType
        Get
            Return m_Type
        End Get
        Set(ByVal Value As eFontType)


            m_Type = Value

        End Set
    End Property
#End Region

    ''' <summary>
    ''' Fills every slot with an undefined glyph whose character matches its slot. Later code can
    ''' then read Offset on any slot without a null check.
    ''' </summary>
    Private Sub Init()
        For i As Integer = 0 To 93
            m_Chars(i) = New chardef(Chr(i + 33), &HFFFF, 0, 0)
        Next
    End Sub

    Public Sub New()
        Me.HdrStart = 0
        Me.HdrEnd = 0
        Me.DataStart = 0
        Me.DataEnd = 0

        m_Title = ""
        m_Tabs = 0
        m_Type = eFontType.Color
        Init()
    End Sub

    Public Sub New(ByVal t As String, Optional ByVal tab As Integer = 0, Optional ByVal typ As eFontType = eFontType.Color)
        MyBase.New()
        Me.HdrStart = 0
        Me.HdrEnd = 0
        Me.DataStart = 0
        Me.DataEnd = 0

        m_Title = t
        m_Tabs = tab
        m_Type = typ
        Init()
    End Sub

    ''' <summary>
    ''' Converts an AnsiFont in two stages: first the title (up to 12 characters), letter spacing
    ''' and type, then each defined glyph's cells. firstPtr and lastPtr chain a running byte offset
    ''' so each glyph gets a distinct Offset. toByteArray uses that Offset only as a defined marker
    ''' and to detect shared glyphs. Exceptions in either stage are swallowed, leaving whatever was
    ''' filled so far.
    ''' </summary>
    Public Sub New(ByVal fnt As AnsiFont)
        Dim i As Integer
        Dim sc As ScreenChar
        Me.HdrStart = 0
        Me.HdrEnd = 0
        Me.DataStart = 0
        Me.DataEnd = 0
        Try
            Init()
            m_Title = Left$(fnt.Name, 12)
            m_Tabs = fnt.LetterSpacing
            ' Only AsciiFont maps to Block. Every other AnsiFont type becomes Color, so its colour
            ' attributes are kept.
            If fnt.FontType = eAnsiFontTypes.AsciiFont Then
                m_Type = TDFFont.eFontType.Block
            Else
                m_Type = TDFFont.eFontType.Color
            End If
        Catch ex As Exception

        End Try


        'Now working with data so chars can be populated
        Dim offset As Long = 0
        Dim vx As Integer = 0
        Dim firstPtr As Long = 0, lastPtr As Long = 0
        Try
            For i = 0 To 93
                ' With UpperEqLower set, the letters of the unused case are skipped here and
                ' linked to their partner after the loop. Those are slots 64..89 (lowercase) for
                ' an upper-case font and 32..57 (uppercase) for a lower-case font.
                If fnt.UpperEqLower And ((fnt.AllCase = eLetterCase.UpperCase And i >= 64 And i <= 89) Or (fnt.AllCase = eLetterCase.LowerCase And i >= 32 And i <= 57)) Then
                    'skip
                Else
                    m_Chars(i).Character = Chr(i + 33)
                    If fnt.Characters(i).Defined Then
                        firstPtr = lastPtr
                        vx = 0
                        Dim maxH As Byte = 0, MaxW As Byte = 0, isDone As Boolean = False, j As Integer = 0, k As Integer = 0
                        Dim cont As Boolean = True
                        Dim offH As Byte = 0, offW As Byte = 0
                        maxH = fnt.Characters(i).MaxHeight
                        MaxW = fnt.Characters(i).MaxWidth
                        ' A width above 30 is cropped. offW counts how many leading columns, up to
                        ' the excess, have every row initialised, and copying starts past them.
                        ' Example: width 34, where columns 0 and 1 are fully initialised and
                        ' column 2 is not, gives offW 2, so columns 2..31 are copied.
                        If MaxW > 30 Then
                            isDone = False
                            Do
                                For j = 0 To MaxW - 30 - 1
                                    cont = True
                                    For k = 0 To maxH - 1
                                        If fnt.Characters(i).CharData(k)(j).isInit = False Then cont = False
                                    Next
                                    If cont = False Then Exit For
                                    offW = offW + 1
                                Next
                                isDone = True
                            Loop While Not isDone

                            MaxW = 30
                        End If

                        ' A height above 12 is cropped the same way. It counts leading rows whose
                        ' columns 0 to MaxW-1 are all initialised, with MaxW already capped at 30.
                        If maxH > 12 Then
                            isDone = False
                            Do
                                For k = 0 To maxH - 12 - 1
                                    cont = True
                                    For j = 0 To MaxW - 1
                                        If fnt.Characters(i).CharData(k)(j).isInit = False Then cont = False
                                    Next
                                    If cont = False Then Exit For
                                    offH = offH + 1
                                Next
                                isDone = True
                            Loop While Not isDone
                            maxH = 12
                        End If

                        ' The new chardef replaces the Init placeholder. ResizeData then shrinks
                        ' its grid to MaxW by maxH so cells fit at 1-based positions.
                        m_Chars(i) = New chardef(Chr(i + 33), firstPtr, MaxW, maxH)

                        m_Chars(i).ActualHeight = maxH
                        m_Chars(i).MaxHeight = maxH

                        m_Chars(i).MaxWidth = MaxW

                        m_Chars(i).Offset = firstPtr

                        m_Chars(i).ResizeData()
                        ' Every cell starts as a gray-on-black space. Hard spaces and end markers
                        ' keep that space and are not counted in vx.
                        For k = 1 To m_Chars(i).MaxHeight
                            For j = 1 To m_Chars(i).MaxWidth
                                sc = fnt.Characters(i).CharData(k - 1 + offH)(j - 1 + offW)
                                m_Chars(i).CharData(j, k) = New TDFFont.CharDataChar
                                m_Chars(i).CharData(j, k).Character = 32
                                m_Chars(i).CharData(j, k).ForeColor = TDFFont.eColor.Gray
                                m_Chars(i).CharData(j, k).BackColor = TDFFont.eColor.Black

                                If sc.DosChar = FntMgr.HardSpace Or sc.DosChar = FntMgr.EndMarker Then Continue For
                                m_Chars(i).CharData(j, k).Character = sc.DosChar
                                ' vx tallies the bytes this glyph would take: one per character,
                                ' one more per colour cell, one per row and one for the end.
                                ' Example: a 2 by 1 colour glyph with both cells drawn gives 2*2 +
                                ' 1 + 1 = 6.
                                vx += 1
                                If Me.Type = TDFFont.eFontType.Color Then
                                    m_Chars(i).CharData(j, k).ForeColor = sc.ForeColor
                                    m_Chars(i).CharData(j, k).BackColor = sc.BackColor
                                    vx += 1
                                End If
                            Next
                            vx += 1
                        Next
                        vx += 1
                        ' The next defined glyph starts at this running offset.
                        lastPtr = firstPtr + vx

                    Else
                        ' An undefined glyph keeps the sentinel so that UsedChars and toByteArray
                        ' skip it.
                        m_Chars(i).Offset = &HFFFF
                    End If

                End If

            Next
        Catch ex As Exception

        End Try

        ' Points each lowercase slot at its uppercase partner (slot - 32), sharing the same
        ' CharData array and Offset. The equal Offset lets toByteArray emit the data once and
        ' reuse its pointer.
        If fnt.UpperEqLower And fnt.AllCase = eLetterCase.UpperCase Then
            For i = 64 To 89
                m_Chars(i).Character = Chr(i + 33)
                m_Chars(i).ActualHeight = m_Chars(i - 32).ActualHeight
                m_Chars(i).MaxHeight = m_Chars(i - 32).MaxHeight
                m_Chars(i).MaxWidth = m_Chars(i - 32).MaxWidth
                m_Chars(i).Offset = m_Chars(i - 32).Offset
                m_Chars(i).CharData = m_Chars(i - 32).CharData
            Next
        End If

        ' Mirror case: uppercase slots take the lowercase partner at slot + 32, sharing its grid
        ' and Offset.
        If fnt.UpperEqLower And fnt.AllCase = eLetterCase.LowerCase Then
            For i = 32 To 57
                m_Chars(i).Character = Chr(i + 33)
                m_Chars(i).ActualHeight = m_Chars(i + 32).ActualHeight
                m_Chars(i).MaxHeight = m_Chars(i + 32).MaxHeight
                m_Chars(i).MaxWidth = m_Chars(i + 32).MaxWidth
                m_Chars(i).Offset = m_Chars(i + 32).Offset
                m_Chars(i).CharData = m_Chars(i + 32).CharData
            Next
        End If

    End Sub

    ''' <summary>
    ''' Encodes the font as a fixed 20-byte signature, a 213-byte header, then glyph data. posPtr
    ''' holds each slot's start within the data area and defaults to 65535 for undefined slots.
    ''' curPtr counts data bytes, and newdat collects them as hex text that is converted to bytes at
    ''' the end.
    ''' </summary>
    Public Function toByteArray() As Byte()
        Dim tdf = Me

        Dim dat As Byte()
        Dim h As Byte()
        Dim posPtr(93) As Integer

        For j As Integer = 0 To 93
            posPtr(j) = 65535
        Next

        Dim curPtr As Integer = 0
        Dim done As Boolean = True
        Dim newdat As String = ""
        Dim x As Integer, y As Integer, i As Integer

        Dim z As Integer


        ' Fixed 20-byte signature: a length byte of 19, then 19 signature bytes, then 26.
        Dim header() As Byte = {19, &H54, &H68, &H65, &H44, &H72, &H61, &H77, &H20, &H46, &H4F, &H4E, &H54, &H53, &H20, &H66, &H69, &H6C, &H65, 26}

        h = header

        For i = 0 To 93
            ' Skips undefined glyphs, and any slot already given a pointer because it shares its
            ' Offset with an earlier glyph.
            If tdf.Chars(i).Offset <> 65535 And posPtr(i) = 65535 Then
                posPtr(i) = curPtr
                ' Each glyph starts with two size bytes, width then MaxHeight, each as two hex
                ' digits.
                newdat = newdat & Right("0" & Hex(tdf.Chars(i).MaxWidth).ToString.ToUpper, 2)
                newdat = newdat & Right("0" & Hex(tdf.Chars(i).MaxHeight).ToString.ToUpper, 2)

                curPtr = curPtr + 2

                ' Rows run over ActualHeight and cells over MaxWidth, both from index 1. A missing
                ' cell or a zero character ends the row by pushing x past the loop limit, so the
                ' rest of that row is dropped.
                For y = 1 To tdf.Chars(i).ActualHeight
                    For x = 1 To tdf.Chars(i).MaxWidth
                        If tdf.Chars(i).CharData(x, y) Is Nothing Then
                            x = tdf.Chars(i).MaxWidth + 1
                        ElseIf tdf.Chars(i).CharData(x, y).Character = 0 Then
                            x = tdf.Chars(i).MaxWidth + 1
                        Else
                            newdat = newdat & Right("00" & Hex(tdf.Chars(i).CharData(x, y).Character).ToString.ToUpper, 2)
                            curPtr = curPtr + 1

                            ' Colour fonts add one attribute byte after each character, with
                            ' background in the high nibble and foreground in the low one.
                            ' Example: gray (7) on blue (9) is written as hex 97.
                            If tdf.Type = TDFFont.eFontType.Color Then
                                newdat = newdat & Hex(tdf.Chars(i).CharData(x, y).BackColor).ToString.ToUpper
                                newdat = newdat & Hex(tdf.Chars(i).CharData(x, y).ForeColor).ToString.ToUpper
                                curPtr = curPtr + 1
                            End If
                        End If
                    Next

                    ' Rows are separated by 0D, the last row gets none, and 00 closes the glyph.
                    ' Example: a 2 by 2 block glyph with all four cells set takes 2 + 2 + 1 + 2 +
                    ' 1 = 8 bytes, so the next glyph starts 8 bytes later.
                    If y <> tdf.Chars(i).ActualHeight Then
                        newdat = newdat & "0D"
                        curPtr = curPtr + 1
                    End If
                Next
                newdat = newdat & "00"
                curPtr = curPtr + 1

                ' Later slots with the same Offset reuse this glyph's pointer, which is how
                ' case-shared letters are stored once.
                If i < 93 Then
                    For z = i + 1 To 93
                        If tdf.Chars(i).Offset = tdf.Chars(z).Offset Then
                            posPtr(z) = posPtr(i)
                        End If
                    Next
                End If

            End If
        Next

        ' Turns the accumulated hex pairs into the data bytes.
        dat = ANSI_Editor.Bin.BinFunctions.ConvertHexToByteArray(newdat)


        ' The 213-byte header has marker bytes 0-1, a zero and a fixed &HFF. Title length and up
        ' to 16 title bytes fill 4..20, type is at 21 and spacing at 22. Data size sits at 23-24,
        ' followed by 94 two-byte pointers at 25..212.
        Dim p() As Byte = New Byte(212) {}
        'Header On File Character
        p(0) = &H55
        p(1) = &HAA
        'Always Appears To Be 00
        p(2) = 0
        'Font Type (FF => Outline, 01 => Block, 02 => Color)
        p(3) = &HFF


        'Title and "transparent" character 
        p(4) = Left$(tdf.Title, 16).Length
        BinFunctions.UpdateByteArray(p, BinFunctions.ConvertStringToByteArray(Left$(tdf.Title, 16), "ascii"), 5)


        'Font Type and LSPACE
        p(21) = tdf.Type
        p(22) = tdf.Tabs + 1

        'Font DataSize
        BinFunctions.UpdateByteArray(p, BinFunctions.ConvertWordToByteLE(curPtr), 23)


        'Position Pointers
        For i = 0 To 93
            ' Each pointer is a little-endian word, and undefined slots write 65535. The last
            ' pointer starts at 25 + 93*2 = 211, so it fills bytes 211-212, the end of the header.
            BinFunctions.UpdateByteArray(p, BinFunctions.ConvertWordToByteLE(posPtr(i)), 25 + (i * 2))
        Next

        ' The final byte order is signature, header, then glyph data.
        dat = BinFunctions.MergeByteArrays(p, dat)
        Return BinFunctions.MergeByteArrays(h, dat)
    End Function


End Class
End Namespace
