' Represents an editable text-art font: glyph slots in Characters, read at indexes 0 to 93 for the
' printable characters "!" to "~", plus spacing, case and preview settings. A font is built empty,
' from a name, by copying another font, from a TDFFont or from an ATEFont. The ATE path reads
' stored smush points and cells in a fixed order, while the TDF path copies cells and then
' computes smush points from them. Identity is the ID string: New() gives a fresh GUID and only
' SetID replaces it, so Equals treats a loaded font as the one it was saved from but a Clone as a
' different font. ColorReMap rewrites cell colours in place, and GetMaxCharDimensions,
' AvailableCharList and ListDisplay summarise the glyphs.
Option Explicit On
Imports ANSIEditor

Namespace Fonts
    ''' <summary>
    ''' The runtime serializers store the fields of this type, which include the hidden backing
    ''' fields of the auto-properties.
    ''' </summary>
    <Serializable()>
    Public Class AnsiFont
        Private _id As String = "" 'Unique id for each font in the collection of fonts
        Public Property Name As String = ""
        ''' <summary>
        ''' Only New() and SetID write _id, and the property has no setter, so SetID is the one way
        ''' to change a font's identity after construction.
        ''' </summary>
        Public ReadOnly Property ID As String
            Get
                Return _id
            End Get
        End Property
        ''' <summary>
        ''' Returns this same instance, not a copy, so edits made through it change this font.
        ''' </summary>
        Public ReadOnly Property Font As AnsiFont
            Get
                Return Me
            End Get
        End Property
        ''' <summary>
        ''' Scans every glyph slot and keeps the largest MaxWidth and the largest MaxHeight among
        ''' defined glyphs only, so the two maxima can come from different glyphs. Glyphs of 5x3 and
        ''' 2x6 give 5 by 6. With no defined glyph the result is 0 by 0.
        ''' </summary>
        Public Function GetMaxCharDimensions() As Size
            Dim nMaxWidth As Integer = 0
            Dim nMaxHeight As Integer = 0
            For i As Integer = 0 To Characters.Count - 1
                If Characters(i).Defined Then
                    nMaxWidth = Math.Max(nMaxWidth, Characters(i).MaxWidth)
                    nMaxHeight = Math.Max(nMaxHeight, Characters(i).MaxHeight)
                End If
            Next
            ' The Point only carries the values: the Size(Point) constructor takes X as Width and
            ' Y as Height.
            Dim cpSize As New Point(nMaxWidth, nMaxHeight)
            Dim szLetters As Size = New Size(cpSize)
            Return szLetters
        End Function
        ''' <summary>
        ''' Each entry maps FromColor to ToColor for either the fore or the back colour of every
        ''' cell of every defined glyph. Cells are changed in place through Update, so this font
        ''' itself is altered and nothing is returned.
        ''' </summary>
        Public Sub ColorReMap(map As List(Of IColorMapping))
            ' Clone shares the cells with Me, so each cell's colours are read once before its
            ' mappings, and every mapping is tested against the colours as they were before this
            ' call. A later mapping never matches a colour an earlier one produced. With maps 4 to
            ' 1 and then 1 to 2, a fore colour of 4 ends as 1, not 2.
            Dim targetFont As AnsiFont = Clone()
            '''''''''''''
            'build the replacement map - The target PRIOR back color becomes the new fore color and the target prior fore color takes the new back color
            For i As Integer = 0 To targetFont.Characters.Count - 1
                ' Undefined glyphs are skipped. Rows are counted from CharData.Count but columns
                ' from MaxWidth, so every row must hold at least MaxWidth cells.
                If targetFont.Characters(i).Defined = True Then
                    For y As Integer = 0 To targetFont.Characters(i).CharData.Count - 1
                        For x As Integer = 0 To targetFont.Characters(i).MaxWidth - 1
                            Dim oldFC As Integer = Characters(i).CharData(y)(x).ForeColor(False), oldBC As Integer = Characters(i).CharData(y)(x).BackColor
                            ' Every mapping is tried on every cell. If two fore mappings share a
                            ' FromColor, both match the saved oldFC and the later Update wins:
                            ' maps 4 to 1 and then 4 to 7 leave a fore colour of 4 as 7.
                            For newMap As Integer = 0 To map.Count - 1
                                If map(newMap).ColorType = eColorType.ForeColor Then
                                    Dim withFC As Integer
                                    ' A fore mapping changes only the fore colour. The back colour
                                    ' is kept as the cell has it now, so a back mapping already
                                    ' applied to it stays.
                                    If oldFC = map(newMap).FromColor Then
                                        withFC = Characters(i).CharData(y)(x).BackColor
                                        Characters(i).CharData(y)(x).Update(map(newMap).ToColor, withFC)
                                    End If
                                Else '' is a back ground color
                                    Dim withBC As Integer
                                    ' A back mapping changes only the back colour. The fore colour
                                    ' is kept as the cell has it now, so a fore mapping already
                                    ' applied to it stays.
                                    If oldBC = map(newMap).FromColor Then
                                        withBC = Characters(i).CharData(y)(x).ForeColor(False)
                                        Characters(i).CharData(y)(x).Update(withBC, map(newMap).ToColor)
                                    End If
                                End If
                            Next
                        Next
                    Next
                End If
            Next

            ' The clone is used only for its loop bounds, so the thumbnail bitmap it copied is
            ' released here rather than left to the garbage collector.
            If targetFont.ListThumbImage IsNot Nothing Then targetFont.ListThumbImage.Dispose()
            targetFont = Nothing
        End Sub
        ''' <summary>
        ''' Builds the copy through New(name, creator, type), which runs New() first, so the copy
        ''' gets a fresh GUID and is not Equal to this font. DateCreated, LastChanged, PreviewImage
        ''' and PreviewUpdating are not copied and take Now, Nothing and False.
        ''' </summary>
        Public Function Clone() As AnsiFont

            Dim t As New AnsiFont(_Name, _CreatedBy, _FontType)
            t.Characters = Me.Characters.Clone
            If Me.ListThumbImage IsNot Nothing Then
                ' Image.Clone makes a separate bitmap, so disposing either thumbnail leaves the
                ' other usable.
                t.ListThumbImage = Me.ListThumbImage.Clone
            Else
                t.ListThumbImage = Nothing
            End If
            t.PreviewInvalid = Me.PreviewInvalid
            t.LetterSpacing = Me.LetterSpacing
            t.AllowOverLap = Me.AllowOverLap
            t.SpaceWidth = Me.SpaceWidth
            t.EmptyLineHeight = Me.EmptyLineHeight
            t.LineSpacing = Me.LineSpacing
            t.BaseLineHeight = Me.BaseLineHeight
            t.UpperEqLower = Me.UpperEqLower
            t.AllCase = Me.AllCase
            Return t
        End Function
        ''' <summary>
        ''' Builds one fixed-layout row: Name, CreatedBy, a type tag and AvailableCharList, joined
        ''' by " : ". A font named "Block" starts with "Block" followed by 20 spaces.
        ''' </summary>
        Public ReadOnly Property ListDisplay As String
            Get
                Dim rv As String = ""
                ' Padding with 25 spaces and then taking Left gives exactly 25 characters: short
                ' names are padded and longer ones cut. CreatedBy gets the same treatment at 35
                ' characters.
                rv &= Left(Name & Space(25), 25)
                rv &= " : "
                rv &= Left(CreatedBy & Space(35), 35)
                rv &= " : "
                ' Any FontType other than AnsiFont is shown as ASCII. Both tags are six
                ' characters, so the list column after them stays aligned.
                If FontType = eAnsiFontTypes.AnsiFont Then
                    rv &= "  ANSI"
                Else
                    rv &= " ASCII"
                End If
                rv &= " : "
                rv &= AvailableCharList
                Return rv
            End Get
        End Property
        ''''''''''''''''''''''''''''''''''''
        '  Sauce Records Info Block
        ''''''''''''''''''''''''''''''''''''
        Public Property CreatedBy As String = ""
        ''' <summary>
        ''' Defaults to the moment of construction; only the ATEFont load paths set it from stored
        ''' data.
        ''' </summary>
        Public Property DateCreated As Date = Now
        Public Property LastChanged As Date = Now
        Public Property FontType As eAnsiFontTypes = eAnsiFontTypes.AnsiFont
        ''''''''''''''''''''''''''''''''''''
        'Font data procedures                              These are dynamic 
        ''''''''''''''''''''''''''''''''''''
        Public Property Characters As New AnsiFontCharacterList
        ''''''''''''''''''''''''''''''''''''
        '  Font Preview Image                              Dynamic
        ''''''''''''''''''''''''''''''''''''
        Public Property PreviewImage As Bitmap = Nothing
        Public Property PreviewUpdating As Boolean = False
        Public Property ListThumbImage As Bitmap = Nothing
        ''' <summary>
        ''' Starts True so a new font's preview counts as out of date. Clone and the copy
        ''' constructor carry the source's flag over.
        ''' </summary>
        Public Property PreviewInvalid As Boolean = True
        ''''''''''''''''''''''''''''''''''''
        '  Font Data                                     These are not dynamic
        ''''''''''''''''''''''''''''''''''''
        Public Property LetterSpacing As Integer = 1
        Public Property AllowOverLap As Boolean = False
        Public Property SpaceWidth As Integer = 3
        Public Property EmptyLineHeight As Integer = 1
        Public Property LineSpacing As Integer = 0
        Public Property BaseLineHeight As Integer = 5
        Public Property UpperEqLower As Boolean = False
        Public Property AllCase As eLetterCase = eLetterCase.UpperCase
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''    Dynamic Properties
        ''''''''''''''''''''''''''''''''''''''''''''''''''''

        Public ReadOnly Property AvailableCharList As String '      This indicates what characters are currently 
            Get                                      'represented by the font.  The purpose is to 
                Dim rv As String = ""                    'display what characters are available for a 
                For i As Integer = 0 To 93               'given font.  In this case, the order represents 
                    Dim bMatched As Boolean = False      'the character layout as found in an Acssi chart: 
                    ' With UpperEqLower set, the letters of the unused case are blanked whatever
                    ' their Defined state. Slots 32 to 57 are "A" to "Z", so LowerCase hides the
                    ' upper-case letters. Slots 64 to 89 are "a" to "z", so UpperCase hides the
                    ' lower-case letters.
                    If UpperEqLower = True Then          '               <#       ###############>  '<#33
                        Select Case AllCase              '               <         @ABCDEFGHIJ>    '<#64
                            Case eLetterCase.LowerCase   '               <0123456789       PQRSTUVWXY>.
                                If i >= 32 And i <= 57 Then
                                    bMatched = True
                                End If
                            Case eLetterCase.UpperCase
                                'default is to write in UC and only check that set
                                If i >= 64 And i <= 89 Then
                                    bMatched = True
                                End If
                            Case Else
                                'Mixed will always show everything as available
                        End Select
                    End If
                    If bMatched = True Then
                        rv &= " "
                    Else
                        If Characters(i).Defined Then
                            rv &= Chr(i + 33)
                        Else
                            rv &= " "
                        End If
                    End If
                Next
                Return rv
            End Get
        End Property
        ''''''''''''''''''''''''''''''''''''
        '   Font file Functions
        ''''''''''''''''''''''''''''''''''''
#Region "constructors"
        ''' <summary>
        ''' Every other constructor chains here first, so each font starts with a new GUID in format
        ''' "N", which is 32 hex digits without hyphens, and an empty glyph list.
        ''' </summary>
        Public Sub New()
            'returns the empty font layout
            'file type is set on load - if it is saved as nothing is done since a file type requires a name prior
            _id = System.Guid.NewGuid().ToString("N")
            _Name = ""
            _CreatedBy = ""
            _DateCreated = Now
            _LastChanged = Now
            _PreviewInvalid = True
            _ListThumbImage = Nothing
            _LetterSpacing = 1
            _SpaceWidth = 3
            _EmptyLineHeight = 1
            _BaseLineHeight = 5
            _LineSpacing = 0
            _UpperEqLower = False
            _AllCase = eLetterCase.UpperCase
            _FontType = eAnsiFontTypes.AnsiFont
            _Characters = New AnsiFontCharacterList
        End Sub
        ''' <summary>
        ''' Name, creator and type are applied after New(), so they overwrite its defaults while the
        ''' GUID it made stays as the ID.
        ''' </summary>
        Public Sub New(n As String, Optional cb As String = "", Optional typ As eAnsiFontTypes = eAnsiFontTypes.AnsiFont)
            Me.New()
            _Name = n
            _CreatedBy = cb
            _FontType = typ
        End Sub
#End Region
#Region "constructor from tdf"
        ''' <summary>
        ''' Converts a TDFFont. Tabs becomes LetterSpacing, a Color font type becomes AnsiFont and
        ''' any other type becomes AsciiFont, and each source glyph goes into the list slot that
        ''' FindListIndex gives for its character.
        ''' </summary>
        Public Sub New(f As TDFFont)
            Me.New()
            _Name = f.Title
            _FontType = IIf(f.Type = TDFFont.eFontType.Color, eAnsiFontTypes.AnsiFont, eAnsiFontTypes.AsciiFont)
            _LetterSpacing = f.Tabs
            _Characters = New AnsiFontCharacterList
            For i As Integer = 0 To f.Chars.Length - 1
                ' If two source glyphs resolve to the same slot, the later one overwrites the
                ' earlier one.
                Dim Nlidx As Integer = _Characters.FindListIndex(f.Chars(i).Character)
                If f.Chars(i).Offset = &HFFFF Then
                    '  Char is Not defined
                    _Characters(Nlidx).Defined = False
                Else
                    _Characters(Nlidx).Defined = True
                    _Characters(Nlidx).MaxWidth = f.Chars(i).MaxWidth
                    _Characters(Nlidx).MaxHeight = f.Chars(i).ActualHeight
                    ' The copy runs over rows 0 to ActualHeight and columns 0 to MaxWidth, both
                    ' inclusive. The source is indexed (x, y) while the glyph is indexed row
                    ' first, (y)(x), and positions outside the source array's bounds get a blank
                    ' ScreenChar. Any exception during the copy is caught and ignored, so the
                    ' glyph keeps the cells set so far and stays defined.
                    Try
                        _Characters(Nlidx).Initialize(f.Chars(i).MaxWidth, f.Chars(i).ActualHeight)
                        For cy As Integer = 0 To f.Chars(i).ActualHeight
                            For cx As Integer = 0 To f.Chars(i).MaxWidth
                                If cx <= UBound(f.Chars(i).CharData, 1) And cy <= UBound(f.Chars(i).CharData, 2) Then
                                    _Characters(Nlidx).CharData(cy)(cx) = New ScreenChar(f.Chars(i).CharData(cx, cy).Character, f.Chars(i).CharData(cx, cy).ForeColor, f.Chars(i).CharData(cx, cy).BackColor, False, False)
                                Else
                                    _Characters(Nlidx).CharData(cy)(cx) = New ScreenChar
                                End If
                            Next
                        Next
                    Catch ex As Exception

                    End Try
                    ' Smush points are computed from the copied cells rather than read from the
                    ' source. A failure here is ignored as well.
                    Try
                        _Characters(Nlidx).UpdateSmushPoints()
                    Catch ex As Exception

                    End Try
                End If
            Next


        End Sub
#End Region
#Region "constructor from another font"
        ''' <summary>
        ''' Copies the settings and glyphs of f but keeps the new ID from New(), so the result is
        ''' not Equal to f. DateCreated and LastChanged are Now rather than f's values.
        ''' </summary>
        Public Sub New(f As AnsiFont)
            Me.New()
            _Name = f.Name
            _CreatedBy = f.CreatedBy
            _FontType = f.FontType
            If f.ListThumbImage IsNot Nothing Then
                Me.ListThumbImage = f.ListThumbImage.Clone
            Else
                Me.ListThumbImage = Nothing
            End If
            _PreviewInvalid = f.PreviewInvalid
            _LetterSpacing = f.LetterSpacing
            _AllowOverLap = f.AllowOverLap
            _SpaceWidth = f.SpaceWidth
            _EmptyLineHeight = f.EmptyLineHeight
            _LineSpacing = f.LineSpacing
            _BaseLineHeight = f.BaseLineHeight
            _UpperEqLower = f.UpperEqLower
            _AllCase = f.AllCase
            ' The empty list New() made is cleared and then dropped in favour of a list built from
            ' f.Characters.
            _Characters.Clear()
            _Characters = New AnsiFontCharacterList(f.Characters)
        End Sub
#End Region
#Region "constructor from atefont"
        ''' <summary>
        ''' Loads a stored ATE font. Flags stored as 1 become True and any other value becomes
        ''' False. SetID replaces the fresh GUID with the saved ID, so Equals matches the font this
        ''' one was saved as.
        ''' </summary>
        Public Sub New(f As ATEFont)
            Me.New()
            With f
                Me.Name = .ChunkData.AFNT.MAIN.NAME
                Me.CreatedBy = .ChunkData.AFNT.MAIN.CREATEDBY
                Me.DateCreated = ATEFont.StrDateToDate(.ChunkData.AFNT.MAIN.DATECREATED)
                Me.LastChanged = ATEFont.StrDateToDate(.ChunkData.AFNT.MAIN.LASTCHANGED)
                Me.LetterSpacing = .ChunkData.AFNT.MAIN.LETTERSPACING
                Me.LineSpacing = .ChunkData.AFNT.MAIN.LINESPACING
                Me.UpperEqLower = IIf(.ChunkData.AFNT.MAIN.UPPEREQLOWER = 1, True, False)
                Me.SpaceWidth = .ChunkData.AFNT.MAIN.SPACEWIDTH
                Me.SetID(.ChunkData.AFNT.MAIN.ID)
                Me.FontType = .ChunkData.AFNT.MAIN.FONTTYPE
                Me.EmptyLineHeight = .ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT
                Me.BaseLineHeight = .ChunkData.AFNT.MAIN.BASELINEHEIGHT
                Me.AllowOverLap = IIf(.ChunkData.AFNT.MAIN.ALLOWOVERLAP = 1, True, False)
                Me.AllCase = .ChunkData.AFNT.MAIN.ALLCASE
                Me.ListThumbImage = Nothing
                ' Reads slots 0 to 93. A defined glyph whose chunk is Nothing keeps whatever
                ' Initialize set for its cells and smush points.
                For i = 0 To 93
                    Me.Characters(i).MaxHeight = .ChunkData.AFNT.CHARS(i).MAXHEIGHT
                    Me.Characters(i).MaxWidth = .ChunkData.AFNT.CHARS(i).MAXWIDTH
                    Me.Characters(i).Defined = IIf(.ChunkData.AFNT.CHARS(i).DEFINED = 1, True, False)
                    If Characters(i).Defined Then
                        Characters(i).Initialize(Characters(i).MaxWidth, Characters(i).MaxHeight)
                        If .ChunkData.CHAR_CHUNKS(i) IsNot Nothing Then
                            ' SMUSHBLOCK holds MaxWidth vertical points, one per column, followed
                            ' by MaxHeight horizontal points, one per row. For a 4x3 glyph,
                            ' entries 0 to 3 are columns and entries 4 to 6 are rows.
                            Dim cIdx As Integer = 0
                            For cx As Integer = 0 To Me.Characters(i).MaxWidth - 1
                                Me.Characters(i).VSmushPoints(cx) = New SmushPoint(.ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(cIdx).NEAR, .ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(cIdx).FAR)
                                cIdx += 1
                            Next
                            For cy As Integer = 0 To Me.Characters(i).MaxHeight - 1
                                Me.Characters(i).HSmushPoints(cy) = New SmushPoint(.ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(cIdx).NEAR, .ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(cIdx).FAR)
                                cIdx += 1
                            Next
                            ' CHARBLOCK restarts at 0 and is row-major: the cell at row cy, column
                            ' cx is entry cy * MaxWidth + cx, so row 1, column 2 of a 4-wide glyph
                            ' is entry 6.
                            cIdx = 0
                            For cy As Integer = 0 To Me.Characters(i).MaxHeight - 1
                                For cx As Integer = 0 To Me.Characters(i).MaxWidth - 1
                                    Me.Characters(i).CharData(cy)(cx) = New ScreenChar(.ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).CHARVALUE, .ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).FORECOLOR, .ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).BACKCOLOR, IIf(.ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).BLINKING = 1, True, False), IIf(.ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).REVERSED = 1, True, False))
                                    cIdx += 1
                                Next
                            Next
                        End If
                    End If
                Next
            End With
        End Sub
#End Region
#Region "ReCalculateSmushingPoints - Used when the file is opened for editing"
        ''' <summary>
        ''' Recomputes the smush points of defined glyphs from their current cells and leaves
        ''' undefined slots as they are.
        ''' </summary>
        Public Sub ReCalcSmushingPoints()
            For Chidx As Integer = 0 To _Characters.Count - 1
                If _Characters(Chidx).Defined Then _Characters(Chidx).UpdateSmushPoints()
            Next
        End Sub
#End Region
#Region "Get and set Font level procedures"
        ''' <summary>
        ''' Replaces the identity, so two fonts with the same ID compare Equal whatever their
        ''' content.
        ''' </summary>
        Public Sub SetID(sID As String)
            _id = sID
        End Sub
#End Region
#Region "Standard converters '  --Equals --->  Explicit --"
        ''' <summary>
        ''' Compares identity only: any AnsiFont with the same ID is equal, and Nothing or an object
        ''' of another type never is.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing OrElse Not TypeOf obj Is AnsiFont Then
                Return False
            End If

            Return ID = CType(obj, AnsiFont).ID
        End Function
        '' Converter
        Public Shared Narrowing Operator CType(f As ATEFont) As AnsiFont
            ' Builds the same font as the ATEFont constructor, field for field, but returns
            ' Nothing for a Nothing source instead of reading from it.
            If f Is Nothing Then Return Nothing
            Dim nf As New AnsiFont
            With f
                nf.Name = .ChunkData.AFNT.MAIN.NAME
                nf.CreatedBy = .ChunkData.AFNT.MAIN.CREATEDBY
                nf.DateCreated = ATEFont.StrDateToDate(.ChunkData.AFNT.MAIN.DATECREATED)
                nf.LastChanged = ATEFont.StrDateToDate(.ChunkData.AFNT.MAIN.LASTCHANGED)
                nf.LetterSpacing = .ChunkData.AFNT.MAIN.LETTERSPACING
                nf.LineSpacing = .ChunkData.AFNT.MAIN.LINESPACING
                nf.UpperEqLower = IIf(.ChunkData.AFNT.MAIN.UPPEREQLOWER = 1, True, False)
                nf.SpaceWidth = .ChunkData.AFNT.MAIN.SPACEWIDTH
                nf.SetID(.ChunkData.AFNT.MAIN.ID)
                nf.FontType = .ChunkData.AFNT.MAIN.FONTTYPE
                nf.EmptyLineHeight = .ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT
                nf.BaseLineHeight = .ChunkData.AFNT.MAIN.BASELINEHEIGHT
                nf.AllowOverLap = IIf(.ChunkData.AFNT.MAIN.ALLOWOVERLAP = 1, True, False)
                nf.AllCase = .ChunkData.AFNT.MAIN.ALLCASE
                nf.ListThumbImage = Nothing

                ' Uses the same layout as the constructor: smush entries for columns and then
                ' rows, followed by cell entries in row-major order starting again from 0.
                For i = 0 To 93
                    nf.Characters(i).MaxHeight = .ChunkData.AFNT.CHARS(i).MAXHEIGHT
                    nf.Characters(i).MaxWidth = .ChunkData.AFNT.CHARS(i).MAXWIDTH
                    nf.Characters(i).Defined = IIf(.ChunkData.AFNT.CHARS(i).DEFINED = 1, True, False)
                    If nf.Characters(i).Defined Then
                        nf.Characters(i).Initialize(nf.Characters(i).MaxWidth, nf.Characters(i).MaxHeight)
                        If .ChunkData.CHAR_CHUNKS(i) IsNot Nothing Then
                            Dim cIdx As Integer = 0
                            For cx As Integer = 0 To nf.Characters(i).MaxWidth - 1
                                nf.Characters(i).VSmushPoints(cx) = New SmushPoint(.ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(cIdx).NEAR, .ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(cIdx).FAR)
                                cIdx += 1
                            Next
                            For cy As Integer = 0 To nf.Characters(i).MaxHeight - 1
                                nf.Characters(i).HSmushPoints(cy) = New SmushPoint(.ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(cIdx).NEAR, .ChunkData.CHAR_CHUNKS(i).SMUSHBLOCK(cIdx).FAR)
                                cIdx += 1
                            Next
                            cIdx = 0
                            For cy As Integer = 0 To nf.Characters(i).MaxHeight - 1
                                For cx As Integer = 0 To nf.Characters(i).MaxWidth - 1
                                    nf.Characters(i).CharData(cy)(cx) = New ScreenChar(.ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).CHARVALUE, .ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).FORECOLOR, .ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).BACKCOLOR, IIf(.ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).BLINKING = 1, True, False), IIf(.ChunkData.CHAR_CHUNKS(i).CHARBLOCK(cIdx).REVERSED = 1, True, False))
                                    cIdx += 1
                                Next
                            Next
                        End If
                    End If
                Next
            End With
            Return nf
        End Operator
#End Region
    End Class
End Namespace
