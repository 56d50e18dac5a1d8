' Holds one drawn font: a list of character slots plus spacing and case settings, with a string ID
' generated on construction that alone decides equality. A font is built empty, copied from
' another font, or converted from a TDFFont. In a conversion each character's cell grid is copied
' and then trimmed by that character's UpdateSmushPoints. Clone and the copy constructor give the
' result a new ID, so a copy does not Equal its source unless SetID is used. ColorReMap edits cell
' colours in place, and ListDisplay and AvailableCharList render the font as fixed-width text for
' a list.
Namespace Fonts

    <Serializable()>
    Public Class AnsiFont
        Private _id As String = ""
        Public Property Name As String = ""
        Public ReadOnly Property ID As String
            Get
                Return _id
            End Get
        End Property
        Public ReadOnly Property Font As AnsiFont
            Get
                Return Me
            End Get
        End Property
        ''' <summary>
        ''' Takes the largest width and, separately, the largest height over defined characters, so
        ''' widths 5 and 8 with heights 6 and 4 give 8 × 6 even though no single character is that
        ''' size; with nothing defined the result is 0 × 0.
        ''' </summary>
        Public Function GetMaxCharDimensions() As Size
            Dim w As Integer = 0
            Dim h As Integer = 0
            For a = 0 To Characters.Count - 1
                If Characters(a).Defined Then
                    w = Math.Max(w, Characters(a).MaxWidth)
                    h = Math.Max(h, Characters(a).MaxHeight)
                End If
            Next
            Return New Size(w, h)
        End Function
        ''' <summary>
        ''' Each cell's colours are read once, before its mappings, and matched against those (the
        ''' copy shares its cells with this font), so a cell recoloured by one mapping is not
        ''' matched again by a later one. A foreground mapping keeps the cell's background, and a
        ''' background mapping keeps its foreground.
        ''' </summary>
        Public Sub ColorReMap(ByVal map As List(Of ColorMapping))
            ' Loop bounds are read from the copy, but every read and write below goes to this
            ' font's own cells.
            Dim copy = Me.Clone
            For a = 0 To copy.Characters.Count - 1
                If copy.Characters(a).Defined Then
                    For b = 0 To copy.Characters(a).CharData.Count - 1
                        For c = 0 To copy.Characters(a).MaxWidth - 1
                            Dim oldFC As Byte = CType(Characters(a).CharData(b)(c), ScreenChar).ForeColor, oldBC As Byte = CType(Characters(a).CharData(b)(c), ScreenChar).BackColor
                            For d = 0 To map.Count - 1
                                ' Mappings are applied in list order; any ColorType other than
                                ' ForeColor is handled as a background mapping.
                                If map(d).ColorType = eColorType.ForeColor Then
                                    If oldFC = map(d).FromColor Then
                                        Dim Bkg = CType(Characters(a).CharData(b)(c), ScreenChar).BackColor
                                        CType(Characters(a).CharData(b)(c), ScreenChar).Update(map(d).ToColor, Bkg)
                                    End If
                                Else
                                    If oldBC = map(d).FromColor Then
                                        Dim Frg = CType(Characters(a).CharData(b)(c), ScreenChar).ForeColor
                                        CType(Characters(a).CharData(b)(c), ScreenChar).Update(Frg, map(d).ToColor)

                                    End If
                                End If
                            Next
                        Next

                    Next
                End If
            Next
            If copy.ListThumbImage IsNot Nothing Then copy.ListThumbImage.Dispose()
            copy = Nothing
        End Sub
        ''' <summary>
        ''' Building through the three-argument constructor gives the copy a fresh ID and a
        ''' DateCreated and LastChanged of now; PreviewImage is not carried over. The thumbnail is
        ''' duplicated, so each font can dispose its own.
        ''' </summary>
        Public Function Clone() As AnsiFont
            Dim f As AnsiFont = New AnsiFont(_Name, _CreatedBy, _FontType)
            f.Characters = Characters.Clone
            If ListThumbImage IsNot Nothing Then
                f.ListThumbImage = ListThumbImage.Clone
            Else
                f.ListThumbImage = Nothing
            End If
            f.PreviewInvalid = PreviewInvalid

            f.LetterSpacing = LetterSpacing
            f.AllowOverLap = AllowOverLap
            f.SpaceWidth = SpaceWidth
            f.EmptyLineHeight = EmptyLineHeight
            f.LineSpacing = LineSpacing
            f.BaseLineHeight = BaseLineHeight
            f.UpperEqLower = UpperEqLower
            f.AllCase = AllCase

            Return f
        End Function
        ''' <summary>
        ''' Name is padded or cut to 25 characters and CreatedBy to 35, and the type becomes a
        ''' six-character label, so columns line up across fonts; "Block" becomes "Block" plus 20
        ''' spaces.
        ''' </summary>
        Public ReadOnly Property ListDisplay As String
            Get
                Dim x As String = ""

                x &= Left(Name & Space(25), 25)
                x &= " : "
                x &= Left(CreatedBy & Space(35), 35)
                x &= " : "
                If FontType = eAnsiFontTypes.AnsiFont Then
                    x &= "  ANSI"
                Else
                    x &= " ASCII"
                End If
                x &= " : "
                x &= AvailableCharList
                Return x
            End Get
        End Property
        Public Property CreatedBy As String = ""
        Public Property DateCreated As Date = Now
        Public Property LastChanged As Date = Now
        Public Property FontType As eAnsiFontTypes = eAnsiFontTypes.AnsiFont
        Public Property Characters As New AnsiFontCharacterList
        Public Property PreviewImage As Bitmap = Nothing
        Public Property PreviewUpdating As Boolean = False
        Public Property ListThumbImage As Bitmap = Nothing
        Public Property PreviewInvalid As Boolean = True
        Public Property LetterSpacing As Integer = 1
        Public Property AllowOverLap As Boolean = False
        Public Property SpaceWidth As Integer = 3
        Public Property EmptyLineHeight As Integer = 1
        Public Property LineSpacing As Integer = 1
        Public Property BaseLineHeight As Integer = 5
        Public Property UpperEqLower As Boolean = False
        Public Property AllCase As eLetterCase = eLetterCase.UpperCase
        ''' <summary>
        ''' Gives one position per character from "!" to "~": index a stands for code a + 33, so
        ''' index 0 is "!" and index 32 is "A". Undefined or skipped slots show a space, so the
        ''' result is always 94 characters long.
        ''' </summary>
        Public ReadOnly Property AvailableCharList As String
            Get
                Dim txt As String = ""

                For a = 0 To 93
                    Dim skip As Boolean = False
                    ' When both cases share glyphs, the unused case is blanked: UpperCase skips
                    ' indices 64–89 ("a" to "z"), LowerCase skips 32–57 ("A" to "Z").
                    If UpperEqLower Then
                        Select Case AllCase
                            Case eLetterCase.UpperCase
                                If a >= 64 And a <= 89 Then skip = True
                            Case eLetterCase.LowerCase
                                If a >= 32 And a <= 57 Then skip = True
                        End Select
                    End If
                    If skip Then
                        txt &= " "
                    Else
                        If Characters(a).Defined Then
                            txt &= Chr(a + 33)
                        Else
                            txt &= " "
                        End If

                    End If

                Next
                Return txt
            End Get
        End Property

        ''' <summary>
        ''' Runs after the property initialisers, so its values win: LineSpacing ends as 0 although
        ''' its initialiser says 1. Every other constructor chains here, which is where each font
        ''' gets its new ID.
        ''' </summary>
        Public Sub New()
            _id = Guid.NewGuid().ToString("N")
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
        Public Sub New(ByVal n As String, Optional ByVal cb As String = "", Optional typ As eAnsiFontTypes = eAnsiFontTypes.AnsiFont)
            Me.New
            _Name = n
            _CreatedBy = cb
            _FontType = typ

        End Sub
        ''' <summary>
        ''' Title becomes Name, a Color type becomes an ANSI font and any other type an ASCII font,
        ''' and Tabs becomes LetterSpacing.
        ''' </summary>
        Public Sub New(ByVal f As TDFFont)
            Me.New

            _Name = f.Title
            _FontType = IIf(f.Type = TDFFont.eFontType.Color, eAnsiFontTypes.AnsiFont, eAnsiFontTypes.AsciiFont)
            _LetterSpacing = f.Tabs
            _Characters = New AnsiFontCharacterList


            For loop1 = 0 To f.Chars.Length - 1
                Dim idx As Integer = _Characters.FindListIndex(f.Chars(loop1).Character)

                ' An Offset of 65535 marks a character the source does not define; that slot is
                ' only flagged undefined and gets no cells.
                If f.Chars(loop1).Offset = 65535 Then
                    _Characters(idx).Defined = False


                Else
                    _Characters(idx).Defined = True
                    _Characters(idx).MaxWidth = f.Chars(loop1).MaxWidth
                    _Characters(idx).MaxHeight = f.Chars(loop1).ActualHeight

                    ' A failure while filling cells is caught, leaving the character marked
                    ' defined with whatever rows were already filled.
                    Try
                        _Characters(idx).Initialize(f.Chars(loop1).MaxWidth, f.Chars(loop1).ActualHeight)


                        For loop3 = 0 To f.Chars(loop1).ActualHeight - 1
                            For loop4 = 0 To f.Chars(loop1).MaxWidth - 1
                                ' The source grid is indexed column first (x, y) while CharData is
                                ' row then column, hence the swapped indices; positions outside
                                ' the source array become blank cells.
                                If (loop4 <= UBound(f.Chars(loop1).CharData, 1)) And (loop3 <= UBound(f.Chars(loop1).CharData, 2)) Then
                                    _Characters(idx).CharData(loop3)(loop4) = New ScreenChar(f.Chars(loop1).CharData(loop4, loop3).Character, f.Chars(loop1).CharData(loop4, loop3).ForeColor, f.Chars(loop1).CharData(loop4, loop3).BackColor, False, False)
                                Else
                                    _Characters(idx).CharData(loop3)(loop4) = New ScreenChar
                                End If

                            Next
                        Next
                    Catch ex As Exception

                    End Try
                    Try
                        ' Also trims MaxWidth and MaxHeight to the content, replacing the values
                        ' set above.
                        _Characters(idx).UpdateSmushPoints()
                    Catch ex As Exception

                    End Try
                End If
            Next

        End Sub
        ''' <summary>
        ''' Takes settings and characters from f but keeps the new ID made by Me.New, with
        ''' DateCreated and LastChanged of now.
        ''' </summary>
        Public Sub New(ByVal f As AnsiFont)
            Me.New

            _Name = f.Name
            _CreatedBy = f.CreatedBy
            _FontType = f.FontType
            If f.ListThumbImage IsNot Nothing Then
                ListThumbImage = f.ListThumbImage.Clone()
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

            _Characters.Clear()
            _Characters = New AnsiFontCharacterList(f.Characters)

        End Sub

        Public Sub ReCalcSmushingPoints()
            For loop1 = 0 To _Characters.Count - 1
                If _Characters(loop1).Defined Then
                    _Characters(loop1).UpdateSmushPoints()
                End If


            Next
        End Sub

        ''' <summary>
        ''' Equals compares IDs only, so giving two fonts the same ID makes them equal whatever
        ''' their contents.
        ''' </summary>
        Public Sub SetID(ByVal sID As String)
            _id = sID
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing OrElse Not TypeOf obj Is AnsiFont Then
                Return False
            End If
            Return (Me.ID = CType(obj, AnsiFont).ID)

        End Function

    End Class

End Namespace
