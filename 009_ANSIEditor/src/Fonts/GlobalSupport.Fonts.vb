' Defines the in-memory model of the font and its byte layout. ANSIFONT_CHUNK owns an AFNT_CHUNK,
' which is an AFNT_MAIN header plus 94 AFNT_CHAR slot records, and a 94-entry CHAR_CHUNKS array;
' slot i stands for code i + 33 and carries a CHAR_CHUNK when defined. Each CHAR_CHUNK keeps a
' row-major CHARBLOCK of 8-byte cells and a SMUSHBLOCK whose first MAXWIDTH entries serve VSmush
' and the rest HSmush. The ATEFont properties read and write these records directly,
' RecalcSmushPoints derives the blank margins HorizontalSmush uses to overlap neighbours, and each
' toBytes produces the sizes the reader checks.
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters

Imports ANSI_Editor.AnsiMedia
Imports ANSI_Editor.Bin.BinFunctions

Namespace Fonts

  <Serializable()> Partial Public Class ATEFont

    Implements IDisposable

#Region "Public Class Variables"
    ''' <summary>
    ''' Each byte array is the tag the writers emit, and the string beside it is what ReadFontFile
    ''' compares; the two must stay equal.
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
    ''' 896 is the AFNT body: 144 MAIN bytes plus 94 slot records of 8 bytes.
    ''' </summary>
    Public Shared AFNTSize As Integer = 896
    Public Shared bAFNTSize As Byte() = {&H0S, &H0S, &H3S, &H80S}

    Public FORMSize As Integer = 0
    Public bFORMSize() As Byte = {&H0S, &H0S, &H0S, &H0S}

    Public ANSIFONTSize As Integer = 0
    Public bANSIFONTSize() As Byte = {&H0S, &H0S, &H0S, &H0S}
#End Region

#Region "Public Class Events"

    ''' <summary>
    ''' Raised by the constructors and the readers once character data is complete; FontSaved is
    ''' raised by WriteFontFile.
    ''' </summary>
    Public Event FontDataCreationCompleted(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event FontSaved(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event PreviewImageCreated(ByVal Sender As Object, ByVal e As System.EventArgs)
#End Region
#Region "Public Properties"
    ''' <summary>
    ''' ChunkData is auto-implemented, so its backing field is the _ChunkData that the rest of the
    ''' class uses directly.
    ''' </summary>
    Public Property ChunkData As ANSIFONT_CHUNK
    Public Property ID As String
      Get
        Return _ChunkData.AFNT.MAIN.ID.Trim
      End Get
      Set(value As String)
        ' The Left caps in these setters match the field widths AFNT_MAIN.toBytes uses: ID 0-31,
        ' NAME 32-56, CREATEDBY 57-91.
        _ChunkData.AFNT.MAIN.ID = Left(value.Trim, 32)
      End Set
    End Property
    Public Property Name As String
      Get
        Return _ChunkData.AFNT.MAIN.NAME.Trim
      End Get
      Set(value As String)
        _ChunkData.AFNT.MAIN.NAME = Left(value.Trim, 25)
      End Set
    End Property
    Public Property CreatedBy As String
      Get
        Return _ChunkData.AFNT.MAIN.CREATEDBY.Trim
      End Get
      Set(value As String)
        _ChunkData.AFNT.MAIN.CREATEDBY = Left(value.Trim, 35)
      End Set
    End Property
    Public Property DateCreated As Date
      Get
        ' Throws ArgumentException through StrDateToDate if the stored string is malformed.
        Return StrDateToDate(_ChunkData.AFNT.MAIN.DATECREATED)
      End Get
      Set(value As Date)
        _ChunkData.AFNT.MAIN.DATECREATED = DateToStrDate(value)
      End Set
    End Property
    Public Property DateChanged As Date
      Get
        Return StrDateToDate(_ChunkData.AFNT.MAIN.LASTCHANGED)
      End Get
      Set(value As Date)
        _ChunkData.AFNT.MAIN.LASTCHANGED = DateToStrDate(value)
      End Set
    End Property
    Public Property FontType As eAnsiFontTypes
      Get
        Return _ChunkData.AFNT.MAIN.FONTTYPE
      End Get
      Set(value As eAnsiFontTypes)
        _ChunkData.AFNT.MAIN.FONTTYPE = value
      End Set
    End Property
    Public Property EmptyLineHeight As Byte
      Get
        Return _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT
      End Get
      Set(value As Byte)
        _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT = value
      End Set
    End Property
    Public Property LetterSpacing As Byte
      Get
        Return _ChunkData.AFNT.MAIN.LETTERSPACING
      End Get
      Set(value As Byte)
        _ChunkData.AFNT.MAIN.LETTERSPACING = value
      End Set
    End Property
    Public Property LineSpacing As Byte
      Get
        Return _ChunkData.AFNT.MAIN.LINESPACING
      End Get
      Set(value As Byte)
        _ChunkData.AFNT.MAIN.LINESPACING = value
      End Set
    End Property
    Public Property SpaceWidth() As Byte
      Get
        Return _ChunkData.AFNT.MAIN.SPACEWIDTH
      End Get
      Set(value As Byte)
        _ChunkData.AFNT.MAIN.SPACEWIDTH = value
      End Set
    End Property
    Public Property BaseLineHeight() As Byte
      Get
        Return _ChunkData.AFNT.MAIN.BASELINEHEIGHT
      End Get
      Set(value As Byte)
        _ChunkData.AFNT.MAIN.BASELINEHEIGHT = value
      End Set
    End Property
    Public Property AllCase() As eLetterCase
      Get
        Return _ChunkData.AFNT.MAIN.ALLCASE
      End Get
      Set(value As eLetterCase)
        _ChunkData.AFNT.MAIN.ALLCASE = value
      End Set
    End Property
    Public Property AllowOverLap() As Boolean
      Get
        ' Only a stored 1 counts as true; any other byte reads as False.
        Return IIf(_ChunkData.AFNT.MAIN.ALLOWOVERLAP = 1, True, False)
      End Get
      Set(value As Boolean)
        _ChunkData.AFNT.MAIN.ALLOWOVERLAP = IIf(value, 1, 0)
      End Set
    End Property
    Public Property UpperEqLower() As Boolean
      Get
        Return IIf(_ChunkData.AFNT.MAIN.UPPEREQLOWER = 1, True, False)
      End Get
      Set(value As Boolean)
        _ChunkData.AFNT.MAIN.UPPEREQLOWER = IIf(value, 1, 0)
      End Set
    End Property
    Public Property Characters As AFNT_CHAR()
      Get
        Return _ChunkData.AFNT.CHARS
      End Get
      Set(value As AFNT_CHAR())
        _ChunkData.AFNT.CHARS = value
      End Set
    End Property
    ''' <summary>
    ''' Default property; idx is the slot, the code minus 33. Reading gives Nothing for an undefined
    ''' slot. Writing Nothing marks the slot undefined and writing a chunk marks it defined, but
    ''' MAXWIDTH and MAXHEIGHT stay as they were, and CharItem, HSmush and the writer read those
    ''' values.
    ''' </summary>
    Default Public Property CharData(idx As Byte) As CHAR_CHUNK
      Get
        If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
          Return _ChunkData.CHAR_CHUNKS(idx)
        Else
          Return Nothing
        End If
      End Get
      Set(value As CHAR_CHUNK)
        If value Is Nothing Then
          _ChunkData.AFNT.CHARS(idx).DEFINED = 0
        Else
          _ChunkData.AFNT.CHARS(idx).DEFINED = 1
        End If
        _ChunkData.CHAR_CHUNKS(idx) = value
      End Set
    End Property
    ''' <summary>
    ''' col indexes SMUSHBLOCK directly, from 0 to MAXWIDTH - 1. For an undefined slot, Return
    ''' Nothing gives a CHAR_SMUSH structure with NEAR and FAR 0, not -1; the setter ignores
    ''' undefined slots.
    ''' </summary>
    Public Property VSmush(ByVal idx As Byte, ByVal col As Integer) As CHAR_SMUSH
      Get
        If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
          Return _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(col)
        Else
          Return Nothing
        End If
      End Get
      Set(value As CHAR_SMUSH)
        If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
          _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(col) = value
        End If
      End Set
    End Property
    Public Property HSmush(ByVal idx As Byte, ByVal row As Integer) As CHAR_SMUSH
      Get
        If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
          ' Row entries follow the MAXWIDTH column entries; with width 3, row 1 is SMUSHBLOCK(4).
          Return _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(_ChunkData.AFNT.CHARS(idx).MAXWIDTH + row)
        Else
          Return Nothing
        End If
      End Get
      Set(value As CHAR_SMUSH)
        If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
          _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(_ChunkData.AFNT.CHARS(idx).MAXWIDTH + row) = value
        End If
      End Set
    End Property
    Public Property CharItem(idx As Byte, X As Integer, y As Integer) As CHAR_CHAR
      Get
        If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
          ' Row-major index: with width 4, X 1 and y 2 give index 9.
          Return _ChunkData.CHAR_CHUNKS(idx).CHARBLOCK(_ChunkData.AFNT.CHARS(idx).MAXWIDTH * y + X)
        Else
          Return Nothing
        End If
      End Get
      Set(value As CHAR_CHAR)
        If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
          _ChunkData.CHAR_CHUNKS(idx).CHARBLOCK(_ChunkData.AFNT.CHARS(idx).MAXWIDTH * y + X) = value
        End If
      End Set
    End Property
    Public ReadOnly Property CharCount() As Byte
      Get
        Return _ChunkData.AFNT.CHARS.Length
      End Get
    End Property
    ''' <summary>
    ''' Takes the largest width and the largest height across defined slots separately, so the two
    ''' may come from different characters.
    ''' </summary>
    Public ReadOnly Property MaxCharDimensions() As Size
      Get
        Dim maxHeight As Integer = 0
        Dim maxWidth As Integer = 0
        Dim i As Integer
        For i = 0 To CharCount - 1
          If Characters(i).DEFINED = 1 Then
            maxWidth = Math.Max(maxWidth, Characters(i).MAXWIDTH)
            maxHeight = Math.Max(maxHeight, Characters(i).MAXHEIGHT)
          End If
        Next
        Return New Size(New Point(maxWidth, maxHeight))
      End Get
    End Property
    ''' <summary>
    ''' A Byte holds the count for the 94 slots the constructors create.
    ''' </summary>
    Public ReadOnly Property DefinedCharsCount() As Byte
      Get
        Dim cnt As Byte = 0
        Dim i As Integer
        For i = 0 To _ChunkData.AFNT.CHARS.Length - 1
          If _ChunkData.AFNT.CHARS(i).DEFINED = 1 Then cnt += 1
        Next
        Return cnt
      End Get
    End Property
#End Region
#Region "Public Class Methods"
    ''' <summary>
    ''' Row 0 flags foreground colors and row 1 background colors, indexed by color 0 to 15, with 1
    ''' meaning used. A color above 15 raises an IndexOutOfRangeException.
    ''' </summary>
    Public Function ColorsUsed() As Byte(,)
      Dim cu(1, 15) As Byte
      ' Reset Used Color Flag
      For I As Integer = 0 To CharCount - 1
        If Characters(I).DEFINED = 1 Then
          For K As Integer = 0 To _ChunkData.CHAR_CHUNKS(I).CHARBLOCK.Length - 1
            Dim c = _ChunkData.CHAR_CHUNKS(I).CHARBLOCK(K)
            ' Chars with BackColor = Black && { Char = 32 || Char = 255 } are "Transparant" (never seen). So they shouldn't count too!
            If Not ((c.CHARVALUE = 32 Or c.CHARVALUE = 255) And c.BACKCOLOR = 0) Then
              cu(0, c.FORECOLOR) = 1
              cu(1, c.BACKCOLOR) = 1
            End If
          Next
        End If
      Next
      Return cu
    End Function
    ''' <summary>
    ''' Returns how many columns character idx may overlap prevCharIdx. For each row the gap is
    ''' prev's FAR (trailing blanks) plus the current NEAR (leading blanks), and the smallest gap
    ''' wins, starting from prev's width; rows below prev's height count as the current width. Gaps
    ''' of 1 and 3 with a prev width of 5 give 1. When overlap is off, entries are -1, the sum is
    ''' -2, and the result clamps to 0.
    ''' </summary>
    Public Function HorizontalSmush(ByVal prevCharIdx As Byte, ByVal idx As Byte) As Integer
      Dim smush As Integer = Characters(prevCharIdx).MAXWIDTH
      Dim maxH As Integer = Characters(idx).MAXHEIGHT
      Dim prevH As Integer = Characters(prevCharIdx).MAXHEIGHT
      Dim w As Integer
      For Y As Integer = 0 To maxH - 1
        w = Characters(idx).MAXWIDTH
        If Y < prevH Then
          Dim p As CHAR_SMUSH = HSmush(prevCharIdx, Y)
          w = p.FAR + HSmush(idx, Y).NEAR
        End If
        If w < smush Then smush = w
      Next
      If smush < 0 Then smush = 0
      Return smush
    End Function
    Public Sub RecalcAllSmushPoints()
      ' Loop All Characters
      For I As Integer = 0 To CharCount - 1
        RecalcSmushPoints(I)
      Next
    End Sub
    ''' <summary>
    ''' Resets every entry to -1. With ALLOWOVERLAP on, it scans cells row by row; for each cell
    ''' whose code is not 32 it records, per row, NEAR as the first such column and FAR as the blank
    ''' columns after the last one, and does the same per column using row numbers. A 4-wide row
    ''' with such cells only at columns 1 and 2 gets NEAR 1 and FAR 1.
    ''' </summary>
    Public Sub RecalcSmushPoints(idx As Byte)
      ' Only if CharDefined
      If _ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
        Dim X As Integer
        ' Reset Smush Values To "-1"
        For X = 0 To _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK.Length - 1
          ' Assigning Nothing resets the whole structure before both fields are set to -1.
          _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(X) = Nothing
          _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(X).NEAR = -1
          _ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(X).FAR = -1
        Next
        If AllowOverLap Then
          ' Only if OverLap is Allowed then Loop Entire Char (HxW) reassigning Smush Points
          Dim mh As Integer = Characters(idx).MAXWIDTH
          Dim mv As Integer = Characters(idx).MAXHEIGHT
          If mh > 0 And mv > 0 Then
            Dim r, c As Integer
            For r = 0 To mv - 1
              For c = 0 To mh - 1
                If CharItem(idx, c, r).CHARVALUE <> 32 Then
                  ' HSmush and VSmush return copies of the structure, so the changed copies are
                  ' written back through the setters below; changing only the copies would be
                  ' lost.
                  Dim near_hsp As CHAR_SMUSH = HSmush(idx, r)
                  Dim near_vsp As CHAR_SMUSH = VSmush(idx, c)
                  If near_hsp.NEAR = -1 Then
                    ' NEAR is set once, at the first non-space cell; FAR is overwritten at each
                    ' one, so it ends at the last.
                    near_hsp.NEAR = c : near_hsp.FAR = mh - 1 - c
                  Else
                    near_hsp.FAR = mh - 1 - c
                  End If
                  If near_vsp.NEAR = -1 Then
                    near_vsp.NEAR = r : near_vsp.FAR = mv - 1 - r
                  Else
                    near_vsp.FAR = mv - 1 - r
                  End If
                  HSmush(idx, r) = near_hsp
                  VSmush(idx, c) = near_vsp
                End If
              Next
            Next
            ' If a neither NEAR nor FAR have been set in either the HSmush or VSmush for a row/col
            ' Then assign NEAR/FAR to point to the individual dimension (width/height) of the Char
            ' This happens for every set of Hor or Vert Smush points (all set to -1 for Empty Lines)
            Dim hAssign As CHAR_SMUSH
            Dim vAssign As CHAR_SMUSH
            Dim doHAssign As Boolean
            Dim doVAssign As Boolean
            For r = 0 To mv - 1
              hAssign = HSmush(idx, r)
              doHAssign = False
              If hAssign.NEAR = -1 Then
                ' A row with no non-space cell gets mh for both NEAR and FAR, so its gap in
                ' HorizontalSmush is at least the character's width.
                hAssign.NEAR = mh : doHAssign = True
              End If
              If hAssign.FAR = -1 Then
                hAssign.FAR = mh : doHAssign = True
              End If
              If doHAssign Then
                HSmush(idx, r) = hAssign
              End If
            Next
            For c = 0 To mh - 1
              vAssign = VSmush(idx, c)
              doVAssign = False
              If vAssign.NEAR = -1 Then
                vAssign.NEAR = mv : doVAssign = True
              End If
              If vAssign.FAR = -1 Then
                vAssign.FAR = mv : doVAssign = True
              End If
              If doVAssign Then
                VSmush(idx, c) = vAssign
              End If
            Next
          End If
        Else
          ' If No OverLap then nothing is to be done as the Smush Values have been set to "-1" already
        End If
      End If
    End Sub
    ''' <summary>
    ''' Compares each cell with a snapshot of its original colors, so mappings do not chain: with
    ''' foreground maps 1 to 2 and 2 to 3, a cell of 1 ends as 2, not 3. When several mappings share
    ''' a FromColor, the last one in the list wins. Character codes, blink and reverse stay
    ''' unchanged.
    ''' </summary>
    Public Sub ColorReMap(map As List(Of ColorMapping))
      ' Loop all Chars
      For I As Integer = 0 To CharCount - 1
        If _ChunkData.AFNT.CHARS(I).DEFINED = 1 Then
          Dim char_orig(_ChunkData.CHAR_CHUNKS(I).CHARBLOCK.Length - 1) As CHAR_CHAR
          For K As Integer = 0 To _ChunkData.CHAR_CHUNKS(I).CHARBLOCK.Length - 1
            char_orig(K) = New CHAR_CHAR
            char_orig(K).Init(_ChunkData.CHAR_CHUNKS(I).CHARBLOCK(K).CHARVALUE,
                              _ChunkData.CHAR_CHUNKS(I).CHARBLOCK(K).FORECOLOR,
                              _ChunkData.CHAR_CHUNKS(I).CHARBLOCK(K).BACKCOLOR)
          Next
          ' Loop all pixels in char
          For X As Integer = 0 To _ChunkData.CHAR_CHUNKS(I).CHARBLOCK.Length - 1
            For C As Integer = 0 To map.Count - 1
              If map(C).ColorType = eColorType.ForeColor Then
                If char_orig(X).FORECOLOR = map(C).FromColor Then
                  _ChunkData.CHAR_CHUNKS(I).CHARBLOCK(X).FORECOLOR = map(C).ToColor
                End If
              Else
                If char_orig(X).BACKCOLOR = map(C).FromColor Then
                  _ChunkData.CHAR_CHUNKS(I).CHARBLOCK(X).BACKCOLOR = map(C).ToColor
                End If
              End If
            Next
          Next
        End If
      Next
    End Sub
#End Region

#Region "Public Class Structures"
#Region " ANSIFONT Header Structure for Chunking "

    ''' <summary>
    ''' Its chunk body is the AFNT chunk followed by the CHAR chunks of defined slots, in slot
    ''' order.
    ''' </summary>
    <Serializable()> Public Class ANSIFONT_CHUNK

#Region "Private Class Variables"
      Private _AFNT As AFNT_CHUNK
      Private _CHAR_CHUNKS As CHAR_CHUNK()
#End Region
#Region "Public Class Properties"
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
#End Region
#Region "Public Const and Methods"
      Public Sub New()
        _AFNT = New AFNT_CHUNK
        ReDim _CHAR_CHUNKS(93)
        For i As Integer = 0 To 93
          _CHAR_CHUNKS(i) = Nothing
        Next
      End Sub

      Public Function NetSize() As Long
        Dim ns As Long
        Dim i As Integer
        ' The AFNT gross size is 904 bytes; each defined slot that has a chunk adds that chunk's
        ' gross size.
        ns = _AFNT.GrossSize
        For i = 0 To 93
          If _AFNT.CHARS(i).DEFINED = 1 Then
            If Not _CHAR_CHUNKS(i) Is Nothing Then
              ns += _CHAR_CHUNKS(i).GrossSize
            End If
          End If
        Next
        Return ns
      End Function

      Public Function GrossSize() As Long
        ' Adds the 12 ANSIFONT header bytes, an 8-byte tag and a 4-byte size; with no defined
        ' characters this gives 904 + 12 = 916.
        Return NetSize() + 12
      End Function

      ''' <summary>
      ''' Offsets are relative to the first CHAR chunk and add up gross sizes in slot order. If the
      ''' first chunk is 3 wide and 2 high (97 bytes), the next defined chunk starts at 97. Slots
      ''' that are undefined or have no chunk keep their previous BLOCKSTART.
      ''' </summary>
      Public Sub UpdateCharBlockStartOffsets()
        Dim bso As Long = 0
        For i As Integer = 0 To 93
          If _AFNT.CHARS(i).DEFINED = 1 Then
            If Not _CHAR_CHUNKS(i) Is Nothing Then
              _AFNT.CHARS(i).BLOCKSTART = bso
              bso += _CHAR_CHUNKS(i).GrossSize
            End If
          End If
        Next
      End Sub

      Public Function toBytes(Optional includeHeader As Boolean = True) As Byte()
        Dim ns As Long
        Dim gs As Long
        Dim bo As Long
        Dim ba() As Byte
        Dim cba() As Byte = Nothing

        ' Must run first, so the slot records written inside AFNT carry offsets that match the
        ' chunk order written below.
        UpdateCharBlockStartOffsets()

        ns = NetSize()
        gs = GrossSize()

        bo = 0
        ' With the header, the size field written is NetSize, the length after the 12 header
        ' bytes.
        ReDim ba(IIf(includeHeader, gs, ns) - 1)

        ' Update Header
        If includeHeader Then
          UpdateByteArray(ba, bANSIFONT, bo)
          bo += 8
          UpdateByteArray(ba, ConvertDWordToByteBE(ns), bo)
          bo += 4
        End If

        ' Get AFNT
        cba = AFNT.toBytes

        ' Update
        UpdateByteArray(ba, cba, bo)
        bo += cba.Length

        ' Get Char Blocks
        For i As Integer = 0 To 93
          If _AFNT.CHARS(i).DEFINED = 1 Then
            If Not _CHAR_CHUNKS(i) Is Nothing Then
              cba = _CHAR_CHUNKS(i).toBytes
              UpdateByteArray(ba, cba, bo)
              bo += cba.Length
            End If
          End If
        Next
        Return ba
      End Function

#End Region
    End Class
#End Region
#Region " AFNT Header Structure for Chunking "

    <Serializable()> Public Class AFNT_CHUNK

#Region "Private Class Variables"
      Private _MAIN As AFNT_MAIN
      Private _CHARS As AFNT_CHAR()
#End Region
#Region "Public Class Properties"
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
#End Region
#Region "Public Const and Methods"

      ''' <summary>
      ''' ReDim(93) gives 94 slots. The MAIN values set here repeat the AFNT_MAIN defaults, except
      ''' that FILLER becomes 13 null characters.
      ''' </summary>
      Public Sub New()
        ReDim _CHARS(93)
        _MAIN = New AFNT_MAIN

        ' Reset MAIN
        _MAIN.FILLER = StrDup(13, vbNullChar)
        _MAIN.FONTTYPE = 1
        _MAIN.ID = Guid.NewGuid.ToString("N")
        _MAIN.NAME = Space(25)
        _MAIN.CREATEDBY = Space(35)
        _MAIN.DATECREATED = ATEFont.DateToStrDate(Now)
        _MAIN.LASTCHANGED = ATEFont.DateToStrDate(Now)
        _MAIN.LETTERSPACING = 1
        _MAIN.LINESPACING = 1
        _MAIN.EMPTYLINEHEIGHT = 1
        _MAIN.SPACEWIDTH = 3 'Minimum=3
        _MAIN.BASELINEHEIGHT = 5 'Min=5
        _MAIN.ALLOWOVERLAP = 0
        _MAIN.UPPEREQLOWER = 0
        _MAIN.ALLCASE = 0

        ' Reset all Characters
        For i As Integer = 0 To _CHARS.Length - 1
          ' Assigning Nothing resets the structure; DOSCHAR stays 0 until a constructor or reader
          ' assigns code i + 33.
          _CHARS(i) = Nothing
          _CHARS(i).DOSCHAR = 0
          _CHARS(i).DEFINED = 0
          _CHARS(i).MAXWIDTH = 0
          _CHARS(i).MAXHEIGHT = 0
          _CHARS(i).BLOCKSTART = -1
        Next
      End Sub

      Public Function NetSize() As Long
        Return 896
      End Function

      Public Function GrossSize() As Long
        Return 8 + NetSize()
      End Function

      Public Function toBytes(Optional includeHeader As Boolean = True) As Byte()
        Dim ba() As Byte
        Dim cba() As Byte = Nothing
        Dim bo As Long

        ' 896 body bytes, plus 8 for the tag and size when includeHeader is set.
        ReDim ba((896 + (IIf(includeHeader, 8, 0))) - 1)

        ' Get AFNT Main
        bo = 0

        ' Update Header
        If includeHeader Then
          UpdateByteArray(ba, bAFNT, bo)
          bo += 4
          UpdateByteArray(ba, ConvertDWordToByteBE(NetSize), bo)
          bo += 4
        End If

        cba = MAIN.toBytes

        ' Update
        UpdateByteArray(ba, cba, bo)
        bo += cba.Length

        ' Get 94 Char Pointers
        For i As Integer = 0 To _CHARS.Length - 1
          cba = _CHARS(i).toBytes

          ' Update
          UpdateByteArray(ba, cba, bo)
          bo += cba.Length
        Next

        Return ba

      End Function

#End Region
    End Class
#End Region
#Region " AFNT Main Structure "

    ''' <summary>
    ''' toBytes writes these fields at fixed offsets totalling 144 bytes. The VBFixedString
    ''' attributes do not truncate assignments, so field widths rely on the Left calls in ATEFont's
    ''' setters and on the reader's fixed-length reads.
    ''' </summary>
    <Serializable()> Public Class AFNT_MAIN

      ' FIXED FIELDS (144 Bytes)
      ' ID, NAME, CREATEDBY, DATECREATED, LASTCHANGED, FONTTYPE, FILLER
      <VBFixedString(32)> Public ID As String
      <VBFixedString(25)> Public NAME As String
      <VBFixedString(35)> Public CREATEDBY As String
      <VBFixedString(15)> Public DATECREATED As String
      <VBFixedString(15)> Public LASTCHANGED As String
      Public FONTTYPE As Byte
      Public EMPTYLINEHEIGHT As Byte
      Public LETTERSPACING As Byte
      Public LINESPACING As Byte
      Public SPACEWIDTH As Byte
      Public BASELINEHEIGHT As Byte
      Public ALLCASE As Byte
      Public ALLOWOVERLAP As Byte
      Public UPPEREQLOWER As Byte
      <VBFixedString(13)> Public FILLER As String

      Public Sub New()
        ID = Space(32)
        NAME = Space(25)
        CREATEDBY = Space(35)
        DATECREATED = ATEFont.DateToStrDate(Now)
        LASTCHANGED = ATEFont.DateToStrDate(Now)
        FONTTYPE = 1 '0=Ascii, 1=ColorFont
        EMPTYLINEHEIGHT = 1
        LETTERSPACING = 1
        LINESPACING = 1
        SPACEWIDTH = 3
        BASELINEHEIGHT = 5
        ALLCASE = 0
        ALLOWOVERLAP = 0
        UPPEREQLOWER = 0
        FILLER = Space(13)
        ID = Guid.NewGuid.ToString("N")
      End Sub

      ''' <summary>
      ''' Offsets: ID at 0, NAME at 32, CREATEDBY at 57, the two dates at 92 and 107, the nine bytes
      ''' at 122 to 130, and FILLER at 131 to 143.
      ''' </summary>
      Public Function toBytes() As Byte()
        Dim ba(143) As Byte
        ' Main Header Data
        UpdateByteArray(ba, StringToByteArray(ID), 0)
        UpdateByteArray(ba, StringToByteArray(NAME), 32)
        UpdateByteArray(ba, StringToByteArray(CREATEDBY), 57)
        UpdateByteArray(ba, StringToByteArray(DATECREATED), 92)
        UpdateByteArray(ba, StringToByteArray(LASTCHANGED), 107)
        ba(122) = FONTTYPE
        ba(123) = EMPTYLINEHEIGHT
        ba(124) = LETTERSPACING
        ba(125) = LINESPACING
        ba(126) = SPACEWIDTH
        ba(127) = BASELINEHEIGHT
        ba(128) = ALLCASE
        ba(129) = ALLOWOVERLAP
        ba(130) = UPPEREQLOWER
        UpdateByteArray(ba, StringToByteArray(FILLER), 131)
        Return ba
      End Function

    End Class
#End Region
#Region " AFNT Char Pointers Structure "
    <Serializable()> Public Structure AFNT_CHAR
      Dim DOSCHAR As Byte
      Dim DEFINED As Byte
      Dim MAXWIDTH As Byte
      Dim MAXHEIGHT As Byte
      Dim BLOCKSTART As Integer
      ''' <summary>
      ''' Four single bytes, then BLOCKSTART through the signed-integer helper, 8 bytes in total,
      ''' which ReadAFNTChunk reads back with ReadSignedInt32BE.
      ''' </summary>
      Public Function toBytes() As Byte()
        Dim ba() As Byte = {0, 0, 0, 0}
        ba(0) = DOSCHAR
        ba(1) = DEFINED
        ba(2) = MAXWIDTH
        ba(3) = MAXHEIGHT
        Return MergeByteArrays(ba, ConvertSignedIntegerToByteArrayBE(BLOCKSTART))
      End Function
    End Structure
#End Region
#Region " Char SmushBlock Structure "
    <Serializable()> Public Structure CHAR_SMUSH
      Dim NEAR As Integer
      Dim FAR As Integer
      ''' <summary>
      ''' NEAR then FAR, 4 bytes each, 8 bytes per entry as _CHUNKSIZE counts.
      ''' </summary>
      Public Function toBytes() As Byte()
        Return MergeByteArrays(ConvertSignedIntegerToByteArrayBE(NEAR), ConvertSignedIntegerToByteArrayBE(FAR))
      End Function
    End Structure
#End Region
#Region " Char Char Structure "
    <Serializable()> Public Structure CHAR_CHAR
      Dim CHARVALUE As Byte
      Dim FORECOLOR As Byte
      Dim BACKCOLOR As Byte
      Dim BLINKING As Byte
      Dim REVERSED As Byte
      Dim UNUSED1 As Byte
      Dim UNUSED2 As Byte
      Dim UNUSED3 As Byte
      ''' <summary>
      ''' Sets the given code, colors and blink flag, and zeroes REVERSED and the three unused
      ''' bytes.
      ''' </summary>
      Public Sub Init(Optional Value As Byte = 20, Optional FC As Byte = 7, Optional BC As Byte = 0, Optional BL As Byte = 0)
        Me.CHARVALUE = Value
        Me.FORECOLOR = FC
        Me.BACKCOLOR = BC
        Me.BLINKING = BL
        Me.REVERSED = 0
        Me.UNUSED1 = 0
        Me.UNUSED2 = 0
        Me.UNUSED3 = 0
      End Sub
      ''' <summary>
      ''' 8 bytes in field order, the cell size that _CHUNKSIZE and ReadCHARChunks assume.
      ''' </summary>
      Public Function toBytes() As Byte()
        Dim ba(7) As Byte
        ba(0) = CHARVALUE
        ba(1) = FORECOLOR
        ba(2) = BACKCOLOR
        ba(3) = BLINKING
        ba(4) = REVERSED
        ba(5) = UNUSED1
        ba(6) = UNUSED2
        ba(7) = UNUSED3
        Return ba
      End Function
    End Structure
#End Region
#Region " CHAR Header Structure for Chunking "

    ''' <summary>
    ''' One character's data: a code byte, its cells and its smush entries, written as a CHAR-tagged
    ''' chunk.
    ''' </summary>
    <Serializable()> Public Class CHAR_CHUNK

#Region "Private Fields"
      ' Private Fields
      Private _CHUNKSIZE As Integer
      Private _DOSCHAR As Byte
      Private _CHARBLOCK As CHAR_CHAR()
      Private _SMUSHBLOCK As CHAR_SMUSH()
#End Region
#Region "Public Class Properties"
      Public ReadOnly Property CHUNKSIZE() As Integer
        Get
          Return _CHUNKSIZE
        End Get
      End Property
      Public Property DOSCHAR As Byte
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
#End Region
#Region "Public methods (Constructors)"
      Public Sub New(Optional ByVal c As Byte = 0)
        _CHARBLOCK = Nothing
        _SMUSHBLOCK = Nothing
        _CHUNKSIZE = 0
        _DOSCHAR = 0
      End Sub
      ''' <summary>
      ''' CInt widens before multiplying, so the size cannot overflow Byte arithmetic. Width 3 and
      ''' height 2 give 3 * 2 * 8 + 5 * 8 + 1 = 89.
      ''' </summary>
      Public Sub New(ByVal maxWidth As Byte, ByVal maxHeight As Byte, Optional ByVal c As Byte = 0)
        Dim Y, X, idx As Integer

        ' Set Properties
        _CHUNKSIZE = CInt(maxWidth) * maxHeight * 8 + (CInt(maxWidth) + maxHeight) * 8 + 1
        _DOSCHAR = c

        ' Allocate Memory for CHARBLOCK and SMUSHBLOCK: 2 Dimensional.. A zero width or height
        ' still has a chunk size (the code and the other side's smush entries), so the blocks are
        ' made then too, empty where a side is 0, as toBytes and the reader use them.
        If _CHUNKSIZE > 0 Then
          ' With a side of 0, ReDim to -1 gives an empty array instead of raising an error.
          ReDim _CHARBLOCK(CInt(maxHeight) * maxWidth - 1)
          ReDim _SMUSHBLOCK(CInt(maxHeight) + maxWidth - 1)

          ' Loop all CharData Array Indexes;
          idx = 0
w_CHAR_CHAR_Setup_Loop:
          For Y = 0 To maxHeight - 1
            For X = 0 To maxWidth - 1
              _CHARBLOCK(idx) = Nothing
              _CHARBLOCK(idx).CHARVALUE = &H20
              _CHARBLOCK(idx).FORECOLOR = 7
              _CHARBLOCK(idx).BACKCOLOR = 0
              _CHARBLOCK(idx).BLINKING = 0
              _CHARBLOCK(idx).REVERSED = 0
              _CHARBLOCK(idx).UNUSED1 = 0
              _CHARBLOCK(idx).UNUSED2 = 0
              _CHARBLOCK(idx).UNUSED3 = 0
              idx += 1
            Next
          Next
          ' Loop HSmush and then ReLoop as VSmush and assign both plain -1 (i.e.
          ' The Unscanned Value is set to -1 for both FAR and NEAR
          idx = 0
w_CHAR_HSmush_Setup_Loop:
          For Y = 0 To maxHeight - 1
            _SMUSHBLOCK(idx) = Nothing
            _SMUSHBLOCK(idx).FAR = -1
            _SMUSHBLOCK(idx).NEAR = -1
            idx += 1
          Next
w_CHAR_VSmush_Setup_Loop:
          For X = 0 To maxWidth - 1
            _SMUSHBLOCK(idx) = Nothing
            _SMUSHBLOCK(idx).FAR = -1
            _SMUSHBLOCK(idx).NEAR = -1
            idx += 1
          Next
        Else
          _CHARBLOCK = Nothing
          _SMUSHBLOCK = Nothing
        End If

      End Sub
#End Region
#Region "Public methods (NetSize, GrossSize, toBytes"
      Public Function NetSize() As Long
        Return _CHUNKSIZE
      End Function
      Public Function GrossSize() As Long
        Return _CHUNKSIZE + 8
      End Function

      ''' <summary>
      ''' Layout: an 8-byte header, the code byte, the cells, then the smush entries. Width 3 and
      ''' height 2 give 97 bytes with the header and 89 without.
      ''' </summary>
      Public Function toBytes(Optional includeHeader As Boolean = True) As Byte()
        Dim gs() As Byte = {&H0S, &H0S, &H0S, &H0S}
        ' When _CHUNKSIZE is 0 (parameterless constructor), only the header is returned: the tag
        ' and the size 0 in gs, the 8 bytes of GrossSize. Without the header nothing is returned,
        ' as NetSize gives.
        Dim ba() As Byte = If(includeHeader, MergeByteArrays(bCHAR, gs), New Byte() {})
        Dim bo As Long
        Dim i, stepSIZE As Long

        If _CHUNKSIZE > 0 Then
          ReDim ba((_CHUNKSIZE + (IIf(includeHeader, 8, 0))) - 1)

          ' Update Header
          bo = 0
          If includeHeader Then
            UpdateByteArray(ba, bCHAR, bo)
            bo += 4
            UpdateByteArray(ba, ConvertDWordToByteBE(_CHUNKSIZE), bo)
            bo += 4
          End If

          ' Add DosChar
          ba(bo) = _DOSCHAR
          bo += 1

          ' Loop all blocks
          stepSIZE = 8  ' Bytes each CharChar + SMushBlock

          ' Loop all CharBlock Items; 8 Bytes per iteration
          i = 0
          For i = 0 To _CHARBLOCK.Length - 1
            ' Add image
            UpdateByteArray(ba, _CHARBLOCK(i).toBytes, bo)
            bo += stepSIZE
          Next
          For i = 0 To _SMUSHBLOCK.Length - 1
            ' Add image
            UpdateByteArray(ba, _SMUSHBLOCK(i).toBytes, bo)
            bo += stepSIZE
          Next
        End If

        Return ba

      End Function
#End Region
    End Class
#End Region
#End Region

  End Class
End Namespace
