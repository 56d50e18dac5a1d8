' Turns other font models into this chunk-based font, turns it back, and builds preview output
' from it. The constructors fill _ChunkData, which holds an AFNT header plus a CHAR_CHUNK for each
' defined slot among the 94 character codes 33 to 126. They raise _Importing while they work and
' raise FontDataCreationCompleted when a conversion gets through. The preview members go the other
' way: they widen Me to an AnsiFont through the CType operator below, lay it onto a screen page,
' and render that page as a bitmap or as ANSI bytes. GetPreviewCharacters picks the codes the
' small preview shows and swaps in defined codes for undefined ones.
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters

Imports ANSI_Editor.Bin.BinFunctions
Imports ANSI_Editor.GlobalSupport
Imports ZendedexLib

Namespace Fonts
  Partial Public Class ATEFont
#Region "Constructor"
    ''' <summary>
    ''' Every other constructor runs this one first through Me.New, so each conversion starts from a
    ''' fresh ANSIFONT_CHUNK with default header values and every CHAR_CHUNKS slot set to Nothing.
    ''' </summary>
    Sub New()
      ' Create a New Empty (Default) ANSIFONT
      _Importing = True
      Try
        _ChunkData = New ANSIFONT_CHUNK
      Catch ex As Exception
        Throw ex
      End Try
      _Importing = False
    End Sub
    ''' <summary>
    ''' Copies an AnsiFont's header and all 94 character slots. Any exception during the mapping is
    ''' caught and ignored, so the font can end up partly filled, and FontDataCreationCompleted is
    ''' then not raised. The event is also skipped when the source has no Characters array.
    ''' </summary>
    Sub New(ByVal fnt As AnsiFont)
      ' Create New AnsiFont
      Me.New()

      ' Convert AnsiFont to ATEFont
      _Importing = True
      If Not fnt Is Nothing Then

        Dim c, iC, icx, icy, idx As Integer
        Dim chr As ScreenChar
        Try

          ' Map Chunk Main Data
          _ChunkData.AFNT.MAIN.ID = fnt.ID()
          _ChunkData.AFNT.MAIN.NAME = fnt.Name
          _ChunkData.AFNT.MAIN.CREATEDBY = fnt.CreatedBy
          _ChunkData.AFNT.MAIN.DATECREATED = ATEFont.DateToStrDate(fnt.DateCreated)
          _ChunkData.AFNT.MAIN.LASTCHANGED = ATEFont.DateToStrDate(fnt.LastChanged)
          _ChunkData.AFNT.MAIN.FONTTYPE = fnt.FontType
          _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT = CByte(fnt.EmptyLineHeight)
          _ChunkData.AFNT.MAIN.LETTERSPACING = CByte(fnt.LetterSpacing)
          _ChunkData.AFNT.MAIN.LINESPACING = CByte(fnt.LineSpacing)
          _ChunkData.AFNT.MAIN.SPACEWIDTH = CByte(fnt.SpaceWidth)
          _ChunkData.AFNT.MAIN.BASELINEHEIGHT = CByte(fnt.BaseLineHeight)
          _ChunkData.AFNT.MAIN.ALLCASE = fnt.AllCase
          _ChunkData.AFNT.MAIN.ALLOWOVERLAP = IIf(fnt.AllowOverLap, 1, 0)
          _ChunkData.AFNT.MAIN.UPPEREQLOWER = IIf(fnt.UpperEqLower, 1, 0)

          If Not fnt.Characters Is Nothing Then

            ' Map Chunk Setup Array
            c = 0
' The label and the GoTo on c form a loop over slots 0 to 93. Slot c always gets character code 33
' + c, so slot 0 holds 33 and slot 93 holds 126. This is the same offset ReadCHARChunks subtracts
' from a chunk's code.
PrepareCharCache:
            _ChunkData.AFNT.CHARS(c) = New AFNT_CHAR
            _ChunkData.AFNT.CHARS(c).DOSCHAR = CByte(&H21 + c)
            _ChunkData.AFNT.CHARS(c).DEFINED = IIf(fnt.Characters(c).Defined, 1, 0)
            _ChunkData.AFNT.CHARS(c).MAXWIDTH = fnt.Characters(c).MaxWidth
            _ChunkData.AFNT.CHARS(c).MAXHEIGHT = fnt.Characters(c).MaxHeight
            ' BLOCKSTART stays -1 here; ANSIFONT_CHUNK.toBytes recomputes every offset through
            ' UpdateCharBlockStartOffsets before writing.
            _ChunkData.AFNT.CHARS(c).BLOCKSTART = -1

            If _ChunkData.AFNT.CHARS(c).DEFINED = 1 Then

              ' Setup new ChunkData
              _ChunkData.CHAR_CHUNKS(c) = New CHAR_CHUNK(_ChunkData.AFNT.CHARS(c).MAXWIDTH, _ChunkData.AFNT.CHARS(c).MAXHEIGHT, c + 33)
              ' Copy Actual Char Data
              idx = 0
              ' Cells are stored row by row, so cell (x, y) lands at index y * MAXWIDTH + x, the
              ' layout CharItem reads; in a 4-wide character, cell (1, 2) goes to index 9.
              For icy = 0 To _ChunkData.AFNT.CHARS(c).MAXHEIGHT - 1
                For icx = 0 To _ChunkData.AFNT.CHARS(c).MAXWIDTH - 1
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx) = New CHAR_CHAR
                  chr = fnt.Characters(c).CharData(icy)(icx)
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).CHARVALUE = chr.DosChar
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).FORECOLOR = CByte(chr.ForeColor(False))
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).BACKCOLOR = CByte(chr.BackColor)
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).BLINKING = IIf(chr.Blink, 1, 0)
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).REVERSED = IIf(chr.Reversed, 1, 0)
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).UNUSED1 = 0
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).UNUSED2 = 0
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).UNUSED3 = 0
                  idx += 1
                Next
              Next

              ' Copy Smush Block Values
              idx = 0
              ' Column (V) points go first and row (H) points after them, matching the VSmush and
              ' HSmush offsets. A Nothing point still takes its slot, which keeps -1.
              If Not fnt.Characters(c).VSmushPoints Is Nothing Then
                For ic = 0 To fnt.Characters(c).VSmushPoints.Length - 1
                  If Not fnt.Characters(c).VSmushPoints(ic) Is Nothing Then
                    _ChunkData.CHAR_CHUNKS(c).SMUSHBLOCK(idx) = New CHAR_SMUSH
                    _ChunkData.CHAR_CHUNKS(c).SMUSHBLOCK(idx).FAR = fnt.Characters(c).VSmushPoints(ic).far
                    _ChunkData.CHAR_CHUNKS(c).SMUSHBLOCK(idx).NEAR = fnt.Characters(c).VSmushPoints(ic).near
                  End If
                  idx += 1
                Next
              End If
              If Not fnt.Characters(c).HSmushPoints Is Nothing Then
                For ic = 0 To fnt.Characters(c).HSmushPoints.Length - 1
                  If Not fnt.Characters(c).HSmushPoints(ic) Is Nothing Then
                    _ChunkData.CHAR_CHUNKS(c).SMUSHBLOCK(idx) = New CHAR_SMUSH
                    _ChunkData.CHAR_CHUNKS(c).SMUSHBLOCK(idx).FAR = fnt.Characters(c).HSmushPoints(ic).far
                    _ChunkData.CHAR_CHUNKS(c).SMUSHBLOCK(idx).NEAR = fnt.Characters(c).HSmushPoints(ic).near
                  End If
                  idx += 1
                Next
              End If
            Else
              ' No data for this CHAR
              _ChunkData.CHAR_CHUNKS(c) = Nothing
            End If
            c += 1
            If c <= 93 Then GoTo PrepareCharCache

            ' Reached only after all 94 slots were mapped without an exception.
            RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)

          End If

        Catch ex As Exception
        End Try

      End If
      _Importing = False
    End Sub
    ''' <summary>
    ''' Converts a TDFFont. Header fields the TDF source lacks get fixed values here: a new GUID as
    ''' ID, an empty creator, the current time for both dates, and constant spacing values. A color
    ''' TDF becomes the AnsiFont type and any other type becomes AsciiFont.
    ''' </summary>
    Sub New(ByVal fnt As TDFFont)
      ' Create New TDFFont
      Me.New()

      ' Convert TDFFont to ATEFont
      _Importing = True
      If Not fnt Is Nothing Then

        Dim c, icx, icy, idx As Integer
        Dim chr As ScreenChar
        Try

          ' Map Chunk Main Data
          _ChunkData.AFNT.MAIN.ID = System.Guid.NewGuid.ToString
          _ChunkData.AFNT.MAIN.NAME = fnt.Title
          _ChunkData.AFNT.MAIN.CREATEDBY = ""
          _ChunkData.AFNT.MAIN.DATECREATED = ATEFont.DateToStrDate(Now)
          _ChunkData.AFNT.MAIN.LASTCHANGED = ATEFont.DateToStrDate(Now)
          _ChunkData.AFNT.MAIN.FONTTYPE = CByte(IIf(fnt.Type = TDFFont.eFontType.Color, eAnsiFontTypes.AnsiFont, eAnsiFontTypes.AsciiFont))
          _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT = 2
          ' The TDF Tabs value becomes the letter spacing.
          _ChunkData.AFNT.MAIN.LETTERSPACING = CByte(fnt.Tabs)
          _ChunkData.AFNT.MAIN.LINESPACING = 1
          _ChunkData.AFNT.MAIN.SPACEWIDTH = 1
          _ChunkData.AFNT.MAIN.BASELINEHEIGHT = 0
          _ChunkData.AFNT.MAIN.ALLCASE = 0
          _ChunkData.AFNT.MAIN.ALLOWOVERLAP = 0
          _ChunkData.AFNT.MAIN.UPPEREQLOWER = 0

          ' Map Chunk Setup Array
          For c = 0 To fnt.Chars.Length - 1
            _ChunkData.AFNT.CHARS(c) = New AFNT_CHAR
            _ChunkData.AFNT.CHARS(c).DOSCHAR = CByte(&H21 + c)
            ' A TDF character whose Offset equals &HFFFF is treated as absent, so its slot stays
            ' undefined with width and height 0.
            _ChunkData.AFNT.CHARS(c).DEFINED = IIf(fnt.Chars(c).Offset = &HFFFF, 0, 1)
            _ChunkData.AFNT.CHARS(c).MAXWIDTH = 0
            _ChunkData.AFNT.CHARS(c).MAXHEIGHT = 0
            _ChunkData.AFNT.CHARS(c).BLOCKSTART = -1

            If _ChunkData.AFNT.CHARS(c).DEFINED = 1 Then

              ' If the Height/Width dimensions of the CHAR are larger than found
              ' in other AFNT Chars, then the AFNT's HxW are funcioning for
              ' A Max Envelope across all CHARs
              _ChunkData.AFNT.CHARS(c).MAXWIDTH = fnt.Chars(c).MaxWidth
              ' The height comes from ActualHeight, while the width is the TDF character's
              ' MaxWidth.
              _ChunkData.AFNT.CHARS(c).MAXHEIGHT = fnt.Chars(c).ActualHeight

              ' Setup new ChunkData
              _ChunkData.CHAR_CHUNKS(c) = New CHAR_CHUNK(_ChunkData.AFNT.CHARS(c).MAXWIDTH, _ChunkData.AFNT.CHARS(c).MAXHEIGHT, c + 33)
              ' Copy Actual Char Data
              idx = 0
              For icy = 0 To _ChunkData.AFNT.CHARS(c).MAXHEIGHT - 1
                For icx = 0 To _ChunkData.AFNT.CHARS(c).MAXWIDTH - 1
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx) = New CHAR_CHAR
                  ' CAUTION: There may be less CHARS in the TDF than the AFNT Narrow/High Dimentions
                  If icx <= UBound(fnt.Chars(c).CharData, 1) And icy <= UBound(fnt.Chars(c).CharData, 2) Then
                    ' TDF cell data is indexed (x, y), the reverse of the row-major CHARBLOCK, and
                    ' it may be smaller than the chosen width and height. Cells outside its bounds
                    ' get a default ScreenChar instead of raising an index error.
                    chr = New ScreenChar(fnt.Chars(c).CharData(icx, icy).Character,
                                         CByte(fnt.Chars(c).CharData(icx, icy).ForeColor),
                                         CByte(fnt.Chars(c).CharData(icx, icy).BackColor),
                                         False,
                                         False)
                  Else
                    chr = New ScreenChar
                  End If
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).CHARVALUE = chr.DosChar
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).FORECOLOR = CByte(chr.ForeColor(False))
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).BACKCOLOR = CByte(chr.BackColor)
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).BLINKING = IIf(chr.Blink, 1, 0)
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).REVERSED = IIf(chr.Reversed, 1, 0)
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).UNUSED1 = 0
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).UNUSED2 = 0
                  _ChunkData.CHAR_CHUNKS(c).CHARBLOCK(idx).UNUSED3 = 0
                  idx += 1
                Next
              Next

            End If
            ' TDFs do not create SMUSH Blocks, so calculate them here
            Try
              ' Called for every slot, defined or not; RecalcSmushPoints only touches defined
              ' slots. Because ALLOWOVERLAP was set to 0 above, it leaves every smush entry at -1.
              ' Errors per slot are swallowed, so one bad character does not stop the loop.
              Me.RecalcSmushPoints(c)
            Catch ex As Exception
            End Try

          Next

          ' Reached only when the loop over fnt.Chars finished without an exception escaping it.
          RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)

        Catch ex As Exception
        End Try

      End If
      _Importing = False
    End Sub
    Sub New(ByVal fnt As TDFFontFile)
      ' A TDF file can hold several fonts; only the one at DefaultFontIndex is converted.
      Me.New(fnt.TDFList(fnt.DefaultFontIndex))
    End Sub
    Sub New(ByVal fnt As FigletFont)
      ' A FigletFont goes through its AnsiFont form, so the AnsiFont constructor does the actual
      ' mapping.
      Me.New(fnt.AnsiFont)
    End Sub
#End Region

#Region "Preview Image"
    ''' <summary>
    ''' Builds a new bitmap on every read, under a lock on Me, so concurrent reads of this property
    ''' render one at a time.
    ''' </summary>
    Public ReadOnly Property PreviewImage() As Bitmap
      Get
        Dim bm As Bitmap = Nothing
        SyncLock Me
          bm = CreatePreviewImage()
        End SyncLock
        If bm IsNot Nothing Then
          Return bm
        End If
        Return Nothing
      End Get
    End Property
    ''' <summary>
    ''' Builds a new bitmap on every read like PreviewImage, but without taking the lock.
    ''' </summary>
    Public ReadOnly Property SmallPreviewImage() As Bitmap
      Get
        Dim bm As Bitmap = Nothing
        bm = CreateSmallPreviewImage()
        If bm IsNot Nothing Then
          Return bm
        End If
        Return Nothing
      End Get
    End Property
    ''' <summary>
    ''' Produces ANSI bytes with foreground fc and background bc, which default to 7 and 0. The
    ''' whole font is first copied into an AnsiFont through the widening operator.
    ''' </summary>
    Public Function CreatePreviewAnsi(Optional fc As Byte = 7, Optional bc As Byte = 0) As Byte()
      Dim screen As IScreenCharPage
      Dim fnt As AnsiFont

      fnt = CType(Me, AnsiFont)

      ' AnsiFontToScreenCharFile
      screen = GlobalSupport_Media.ScreenFromFont(fnt, fc, bc)

      Return Screen2ANS(screen)

    End Function
    ''' <summary>
    ''' Returns an empty array rather than Nothing when there is no page, so callers can always test
    ''' Length.
    ''' </summary>
    Public Function Screen2ANS(scr As IScreenCharPage) As Byte()

      ' Check if page is defined (is not Nothing)
      If scr Is Nothing Then
        ' No characters in this font; Return empty data
        Return New Byte() {}
      End If

      ' ensure hard space is a simple space as we may use
      ' hard space in font-preview atom if line-wraps to
      ' column 1 after wordwrapping. Set actual End of File Marker used in this Page.
      Return scr.toANS(FntMgr.HardSpace, FntMgr.EndMarker, &H20S, eANSIOption.None)

    End Function
    ''' <summary>
    ''' Renders the full preview bitmap, passing 0 and -1 to ScreenToImage as the sizing arguments
    ''' described below. The screen page is cleared afterwards, so the returned bitmap is the only
    ''' result kept.
    ''' </summary>
    Public Function CreatePreviewImage(Optional ByVal sOutFileName As String = "",
                                       Optional ByVal fc As Byte = 7,
                                       Optional ByVal bc As Byte = 0) As Bitmap
      Dim bm As Bitmap = Nothing
      Dim screen As IScreenCharPage
      Dim fnt As AnsiFont

      fnt = CType(Me, AnsiFont)

      ' AnsiFontToScreenCharFile
      screen = GlobalSupport_Media.ScreenFromFont(fnt, fc, bc)

      ' FntMgr.ScreenToImage Public shared method has optional parameter CanvasSize (is 0 by default)
      ' 0 means: Image size fills the 24 lines by actual character count, no max width
      ' < 0 means: Image size fills actual size (if screen has no data at certain lines/rows, that is vacumd
      ' else, Return WinForms Bitmap
      bm = CType(FntMgr.ScreenToImage(screen, 0, -1L, False, Nothing, Nothing), Bitmap)
      fnt = Nothing

      ' CLEANUP screen
      screen.Clear()
      screen = Nothing

      Return bm

    End Function
    ''' <summary>
    ''' Renders only the codes chosen by GetPreviewCharacters, then scales the image to 480 by 60
    ''' pixels.
    ''' </summary>
    Public Function CreateSmallPreviewImage(Optional ByVal sOutFileName As String = "",
                                            Optional ByVal fc As Byte = 7,
                                            Optional ByVal bc As Byte = 0) As Bitmap

      Dim bm As Bitmap = Nothing
      Dim pbm As Bitmap
      Dim ab() As Byte = Nothing
      Dim screen As IScreenCharPage
      Dim fnt As AnsiFont

      ab = GetPreviewCharacters()

      fnt = CType(Me, AnsiFont)

      ' AnsiFontToScreenCharFile
      screen = GlobalSupport_Media.ScreenFromFont(fnt, ab)

      ' FntMgr.ScreenToImage Public shared method has optional parameter CanvasSize (is 0 by default)
      ' 0 means: Image size fills the 24 lines by actual character count, no max width
      ' < 0 means: Image size fills actual size (if screen has no data at certain lines/rows, that is vacumd
      bm = CType(FntMgr.ScreenToImage(screen, 0, -1L, False, Nothing, Nothing), Bitmap)

      pbm = bm
      bm = CType(ResizeImage(pbm, New Size(480, 60), True, System.Drawing.Drawing2D.SmoothingMode.Default, System.Drawing.Drawing2D.InterpolationMode.Default), Bitmap)
      ' ResizeImage may hand back the same bitmap. The original is disposed only when a different
      ' one came back, so the returned bitmap is not one that was disposed.
      If pbm IsNot Nothing AndAlso pbm IsNot bm Then pbm.Dispose()
      Return bm

    End Function
    Public Function GetPreviewCharacters() As Byte()
      ' The default list of twelve character codes, used unless the header forces a single case.
      Dim rv() As Byte = {&H41S, &H61S, &H42S, &H62S, &H43S, &H63S, &H58S, &H78S, &H59S, &H79S, &H5AS, &H7AS}

      ' When UPPEREQLOWER is 1, an ALLCASE of UpperCase or LowerCase selects its own twelve-code
      ' list. Any other ALLCASE value keeps the default list.
      If ChunkData.AFNT.MAIN.UPPEREQLOWER = 1 Then
        Select Case ChunkData.AFNT.MAIN.ALLCASE
          Case eLetterCase.UpperCase
            rv = {&H41S, &H42S, &H43S, &H58S, &H59S, &H5AS, &H31S, &H32S, &H33S, &H21S, &H3FS, &H5CS}
          Case eLetterCase.LowerCase
            rv = {&H61S, &H62S, &H63S, &H78S, &H79S, &H7AS, &H31S, &H32S, &H33S, &H21S, &H3FS, &H5CS}
          Case Else
            ' No need to change
        End Select
      End If

      For i As Integer = 0 To rv.Length - 1
        ' Each code maps to slot code - 33. All codes in these lists lie between 33 and 126, so
        ' the index stays within 0 to 93.
        If ChunkData.AFNT.CHARS(rv(i) - &H21S).DEFINED = 0 Then
          Dim repl As Byte = &H20S
          ' Scans slots from 0 upward for the first defined one whose code is not already in rv,
          ' counting codes placed by earlier replacements, so no code appears twice. For example,
          ' if slot 5 is the lowest such slot, rv(i) becomes 38.
          For idx As Integer = 0 To 93
            If ChunkData.AFNT.CHARS(idx).DEFINED = 1 Then
              Dim dup As Boolean = False
              For i2 As Integer = 0 To rv.Length - 1
                If rv(i2) = idx + &H21S Then
                  dup = True
                  Exit For
                End If
              Next
              If Not dup Then
                repl = CByte(idx + &H21S) ' Replacement Char
                Exit For
              End If
            End If
          Next
          ' &H20 serves as the no-replacement marker: a real replacement is idx + 33, at least 33,
          ' so it cannot equal &H20. If no spare defined code exists, the undefined code stays in
          ' the list.
          If repl <> &H20S Then rv(i) = repl ' Only replace this char if there is a replacement char.
        End If
      Next

      Return rv

    End Function
#End Region
#Region "CharList"
    ''' <summary>
    ''' Returns the codes of all defined slots as characters, in slot order, or an empty string when
    ''' none are defined.
    ''' </summary>
    Public Function CharList() As String
      Dim sCharList As String = ""
      ' CharList
      If _ChunkData IsNot Nothing Then
        For intIncrementer As Integer = 0 To _ChunkData.AFNT.CHARS.Count - 1
          If _ChunkData.AFNT.CHARS(intIncrementer).DEFINED = 1 Then
            sCharList &= Chr(_ChunkData.AFNT.CHARS(intIncrementer).DOSCHAR)
          End If
        Next
      End If
      Return sCharList
    End Function
#End Region

#Region "Type conversions"
    ' ATEF To TDF
    Public Overloads Shared Widening Operator CType(f As ATEFont) As AnsiFont
      ' Builds a full AnsiFont copy of the header and all 94 slots. The date strings go through
      ' StrDateToDate, which throws on a malformed value.
      If f Is Nothing Then Return Nothing
      Dim rv As New AnsiFont
      rv.Name = f.ChunkData.AFNT.MAIN.NAME
      rv.CreatedBy = f.ChunkData.AFNT.MAIN.CREATEDBY
      rv.DateCreated = StrDateToDate(f.ChunkData.AFNT.MAIN.DATECREATED)
      rv.LastChanged = StrDateToDate(f.ChunkData.AFNT.MAIN.LASTCHANGED)
      rv.LetterSpacing = f.ChunkData.AFNT.MAIN.LETTERSPACING
      rv.LineSpacing = f.ChunkData.AFNT.MAIN.LINESPACING
      rv.UpperEqLower = CBool(IIf(f.ChunkData.AFNT.MAIN.UPPEREQLOWER = 1, True, False))
      rv.SpaceWidth = f.ChunkData.AFNT.MAIN.SPACEWIDTH
      rv.SetID(f.ChunkData.AFNT.MAIN.ID)

      rv.FontType = CType(f.ChunkData.AFNT.MAIN.FONTTYPE, eAnsiFontTypes)
      rv.EmptyLineHeight = f.ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT
      rv.BaseLineHeight = f.ChunkData.AFNT.MAIN.BASELINEHEIGHT
      rv.AllowOverLap = CBool(IIf(f.ChunkData.AFNT.MAIN.ALLOWOVERLAP = 1, True, False))
      rv.AllCase = CType(f.ChunkData.AFNT.MAIN.ALLCASE, eLetterCase)
      rv.ListThumbImage = Nothing

      ' Characters
      For idx As Integer = 0 To 93
        rv.Characters(idx).MaxHeight = f.ChunkData.AFNT.CHARS(idx).MAXHEIGHT
        rv.Characters(idx).MaxWidth = f.ChunkData.AFNT.CHARS(idx).MAXWIDTH
        rv.Characters(idx).Defined = CBool(IIf(f.ChunkData.AFNT.CHARS(idx).DEFINED = 1, True, False))
        ' A defined slot gets its arrays from Initialize with the stored width and height. If its
        ' CHAR_CHUNK is Nothing, the character keeps whatever Initialize put there.
        If rv.Characters(idx).Defined Then
          rv.Characters(idx).Initialize(rv.Characters(idx).MaxWidth, rv.Characters(idx).MaxHeight)

          If f.ChunkData.CHAR_CHUNKS(idx) IsNot Nothing Then

            Dim x, y, i As Integer
            i = 0

            ' The first MaxWidth smush entries become column points and the next MaxHeight entries
            ' become row points, the same split the VSmush and HSmush properties use. With width 3
            ' and height 2, entries 0 to 2 are columns and 3 to 4 are rows.
            For x = 0 To rv.Characters(idx).MaxWidth - 1
              rv.Characters(idx).VSmushPoints(x) = New SmushPoint(f.ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(i).NEAR, f.ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(i).FAR)
              i += 1
            Next
            For y = 0 To rv.Characters(idx).MaxHeight - 1
              rv.Characters(idx).HSmushPoints(y) = New SmushPoint(f.ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(i).NEAR, f.ChunkData.CHAR_CHUNKS(idx).SMUSHBLOCK(i).FAR)
              i += 1
            Next

            i = 0
            For y = 0 To rv.Characters(idx).MaxHeight - 1
              For x = 0 To rv.Characters(idx).MaxWidth - 1

                ' i restarts at 0 and walks CHARBLOCK row by row, so CharData(y)(x) reads index y
                ' * MaxWidth + x.
                rv.Characters(idx).CharData(y)(x) = New ScreenChar(f.ChunkData.CHAR_CHUNKS(idx).CHARBLOCK(i).CHARVALUE,
                                                                          f.ChunkData.CHAR_CHUNKS(idx).CHARBLOCK(i).FORECOLOR,
                                                                          f.ChunkData.CHAR_CHUNKS(idx).CHARBLOCK(i).BACKCOLOR,
                                                                          IIf(f.ChunkData.CHAR_CHUNKS(idx).CHARBLOCK(i).BLINKING = 1, True, False),
                                                                          IIf(f.ChunkData.CHAR_CHUNKS(idx).CHARBLOCK(i).REVERSED = 1, True, False))
                i += 1

              Next
            Next

          End If

        End If
      Next
      Return rv

    End Operator
    Public Overloads Shared Widening Operator CType(f As ATEFont) As TDFFont
      ' Goes through the AnsiFont conversion, so the TDFFont constructor receives the same copy
      ' any AnsiFont caller would get.
      Dim rv As New TDFFont(CType(f, AnsiFont))
      Return rv
    End Operator

    ' TDF to ATEF
    Public Overloads Shared Narrowing Operator CType(f As AnsiFont) As ATEFont
      ' Each of these conversions calls the matching constructor. That constructor raises
      ' FontDataCreationCompleted on the new object before any handler can be attached to it.
      Return New ATEFont(f)
    End Operator
    Public Overloads Shared Narrowing Operator CType(f As TDFFont) As ATEFont
      Return New ATEFont(f)
    End Operator
    Public Overloads Shared Narrowing Operator CType(f As FigletFont) As ATEFont
      Return New ATEFont(f)
    End Operator

#End Region

#Region " Dispose "

    ' Flag: Has Dispose already been called?
    Private disposedValue As Boolean = False
    ' IDisposable

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      ' The release runs at most once; disposedValue is set afterwards, even for a call with
      ' disposing False.
      If Not Me.disposedValue Then
        If disposing Then
          ' After this, members that read _ChunkData, such as Name or CharData, fail with a
          ' NullReferenceException.
          ChunkData = Nothing
        End If
      End If
      Me.disposedValue = True
    End Sub
#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
      ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
  End Class
End Namespace
