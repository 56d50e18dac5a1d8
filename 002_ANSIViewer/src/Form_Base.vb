' Describes bitmap fonts for a text viewer and provides search and replace helpers that take plain
' text or a /pattern/flags regex. FntMgr_FontCharSet holds one font's glyph bytes, cell size,
' system and sub-font. FontCharSetComparer orders those objects by system, name, width and height,
' and FntMgr_SubFonts maps each eSubFonts value to a display label. In the My namespace, Instr,
' InstrRev and Replace all parse the slash syntax the same way, then pass plain searches to the VB
' Strings functions and patterns to Regex.
Imports System.Text.RegularExpressions

''' <summary>
''' Every instance gets a new 32-hex-digit GUID as its ID, because the full constructor chains to
''' the parameterless one, so two objects built from identical data still have different IDs.
''' </summary>
Public Class FntMgr_FontCharSet
    Private _ID As String = ""
    Public ReadOnly Property ID() As String
        Get
            Return _ID
        End Get
    End Property

    Private _FontBits() As Byte

    ''' <summary>
    ''' The getter returns the stored array itself, so changes made through the returned array show
    ''' up in this object.
    ''' </summary>
    Public Property FontBits() As Byte()
        Get
            Return Me._FontBits
        End Get
        Set(ByVal m_Value As Byte())
            Me._FontBits = m_Value
        End Set
    End Property

    Private _FontName As String = ""

    Public Property FontName() As String
        Get
            Return Me._FontName
        End Get
        Set(ByVal m_Value As String)
            Me._FontName = m_Value
        End Set
    End Property

    ''' <summary>
    ''' Width and height are Byte fields, so they range from 0 to 255, with defaults of 8 and 16.
    ''' </summary>
    Private _FontWidth As Byte = 8

    Public Property FontWidth() As Byte
        Get
            Return Me._FontWidth
        End Get
        Set(ByVal m_Value As Byte)
            Me._FontWidth = m_Value
        End Set
    End Property

    Private _FontHeight As Byte = 16

    Public Property FontHeight() As Byte
        Get
            Return Me._FontHeight
        End Get
        Set(ByVal m_Value As Byte)
            Me._FontHeight = m_Value
        End Set
    End Property

    Private _System As eSystems = eSystems.PC_DOS

    Public Property System() As eSystems
        Get
            Return Me._System
        End Get
        Set(ByVal m_Value As eSystems)
            Me._System = m_Value
        End Set
    End Property

    Private _FontID As eFonts = eFonts.CP437_8x16

    Public Property FontID() As eFonts
        Get
            Return Me._FontID
        End Get
        Set(ByVal m_Value As eFonts)
            Me._FontID = m_Value
        End Set
    End Property

    Private _SubFontID As Integer = -1

    Public Property SubFontID() As Integer
        Get
            Return Me._SubFontID
        End Get
        Set(ByVal m_Value As Integer)
            Me._SubFontID = m_Value
        End Set
    End Property
    Private _HardSpace As Byte = &H0
    Public Property HardSpace As Byte
        Get
            Return Me._HardSpace
        End Get
        Set(value As Byte)
            Me._HardSpace = value
        End Set
    End Property
    Private _EndMarker As Byte = &HFF
    Public Property EndMarker As Byte
        Get
            Return Me._EndMarker
        End Get
        Set(value As Byte)
            Me._EndMarker = value
        End Set
    End Property

    Public Sub New()
        _ID = Guid.NewGuid.ToString("N")
    End Sub

    ''' <summary>
    ''' w and h arrive as Integer and are narrowed with CByte, so values outside 0–255 raise an
    ''' OverflowException. The optional defaults of -1, &amp;H0 and &amp;HFF are the same as the
    ''' field initialisers.
    ''' </summary>
    Public Sub New(ByVal bits() As Byte, ByVal n As String, ByVal w As Integer, ByVal h As Integer, ByVal s As eSystems, ByVal fid As eFonts, Optional ByVal Subf As Integer = -1, Optional ByVal hs As Byte = &H0, Optional ByVal em As Byte = &HFF)
        ' This must run first so that _ID is set before the remaining fields are copied in.
        Me.New()
        Me._FontID = fid
        Me._FontBits = bits
        Me._FontName = n
        Me._FontWidth = CByte(w)
        Me._FontHeight = CByte(h)
        Me._System = s
        Me._SubFontID = Subf
        Me._HardSpace = hs
        Me._EndMarker = em
    End Sub


End Class

<Serializable()> _
Public Class FontCharSetComparer : Implements IComparer(Of FntMgr_FontCharSet)
#Region "IComparer member"
    ''' <summary>
    ''' Equality means the same name, width, height and system. FontID, SubFontID, FontBits and ID
    ''' are ignored, so different objects can compare as 0. Neither argument may be Nothing, because
    ''' both are dereferenced directly.
    ''' </summary>
    Public Function Compare(ByVal p1 As FntMgr_FontCharSet, ByVal p2 As FntMgr_FontCharSet) As Integer
        If p1.FontName = p2.FontName AndAlso p1.FontWidth = p2.FontWidth AndAlso p1.FontHeight = p2.FontHeight AndAlso p1.System = p2.System Then Return 0

        If Not p1.System = p2.System Then
            ' Systems are ordered by the text of their enum names through culture-aware
            ' String.CompareTo, not by their numeric enum values.
            Return p1.System.ToString.CompareTo(p2.System.ToString)
        ElseIf Not p1.FontName = p2.FontName Then
            Return p1.FontName.CompareTo(p2.FontName)
        ElseIf Not p1.FontWidth = p2.FontWidth Then
            Return p1.FontWidth.CompareTo(p2.FontWidth)
        Else
            Return p1.FontHeight.CompareTo(p2.FontHeight)
        End If
    End Function
    ''' <summary>
    ''' This is the actual IComparer(Of T) implementation, so sorting a List(Of FntMgr_FontCharSet)
    ''' with this comparer goes through Compare.
    ''' </summary>
    Public Function Compare1(ByVal x As FntMgr_FontCharSet, ByVal y As FntMgr_FontCharSet) As Integer Implements IComparer(Of FntMgr_FontCharSet).Compare
        Return Compare(x, y)
    End Function
#End Region
End Class
''' <summary>
''' Keys are eSubFonts values and values are display strings. Hashtable.Add throws if a key repeats,
''' so each member can be added only once, and enumeration order does not follow the order of the
''' Add calls.
''' </summary>
Public Class FntMgr_SubFonts : Inherits Hashtable
    Public Sub New()
        Me.Add(eSubFonts.CP437, "CP437 Latin US/United States/Canada")
        Me.Add(eSubFonts.CP737, "CP737 Greek")
        Me.Add(eSubFonts.CP850, "CP850 Latin 1 (Western Europe: DE, FR, ES)")
        Me.Add(eSubFonts.CP851, "CP851 Greek 1 (use CP869)")
        Me.Add(eSubFonts.CP852, "CP852 Latin 2 (Slavic: PL, RU, BA, HR, HU, CZ, SK)")
        Me.Add(eSubFonts.CP853, "CP853 Turkish, Maltese, and Esperanto")
        Me.Add(eSubFonts.CP855, "CP855 Cyrillic (RU, BG, UA)")
        Me.Add(eSubFonts.CP857, "CP857 Turkish, TR")
        Me.Add(eSubFonts.CP860, "CP860 Portuguese, PT")
        Me.Add(eSubFonts.CP861, "CP861 Islandic, IS")
        Me.Add(eSubFonts.CP862, "CP862 Hebrew, IL")
        Me.Add(eSubFonts.CP863, "CP863 Canada, CA (French)")
        Me.Add(eSubFonts.CP864, "CP864 Arabic")
        Me.Add(eSubFonts.CP865, "CP865 Nordic (except IS) (DK, SE, NO, FI)")
        Me.Add(eSubFonts.CP866, "CP866 Cyrillic Russian (based on GOST 19768-87)")
        Me.Add(eSubFonts.CP869, "CP869 Greek 2 (IBM Modern GR)")
        Me.Add(eSubFonts.CP880, "CP880 EBCDIC Cyrillic, Multilingual")
        Me.Add(eSubFonts.CP881, "CP881 EBCDIC United States - 5080 Graphics System")
        Me.Add(eSubFonts.CP882, "CP882 EBCDIC United Kingdom - 5080 Graphics System")
        Me.Add(eSubFonts.CP883, "CP883 EBCDIC Sweden - 5080 Graphics System")
        Me.Add(eSubFonts.CP884, "CP884 EBCDIC Germany F.R. - 5080 Graphics System")
        Me.Add(eSubFonts.CP885, "CP885 EBCDIC France - 5080 Graphics System")
        Me.Add(eSubFonts.Special, "Special")
    End Sub

End Class

#Region "String Ext"
Namespace My
''' <summary>
''' HideModuleName lets callers write My.Instr and the like without naming the module.
''' </summary>
<HideModuleName()> _
Module StringExtensionsModule

    ''' <summary>
    ''' iStart is 1-based and comes first here, while InstrRev takes it third. Both forward to
    ''' fnInstring.
    ''' </summary>
    Public Function Instr(ByVal iStart%, ByVal sstr$, ByVal ssearch$, ByVal iComp As CompareMethod) As Integer
        Return fnInstring(False, sstr, ssearch, iStart, iComp)
    End Function

    Public Function InstrRev(ByVal sstr$, ByVal ssearch$, ByVal iStart%, ByVal iComp As CompareMethod) As Integer
        Return fnInstring(True, sstr, ssearch, iStart, iComp)
    End Function

    ''' <summary>
    ''' This is the shared worker. It returns a 1-based position, or 0 when nothing is found,
    ''' whether the search is plain text or regex.
    ''' </summary>
    Private Function fnInstring(ByVal isReverse As Boolean, ByVal sstr$, ByVal ssearch$, ByVal iStart%, ByVal iComp As CompareMethod) As Integer
        Dim regx As Regex
        Dim rOptions As RegexOptions
        Dim bRegex As Boolean = False
        Dim m As Match
        Dim sOptions$ = ""

        rOptions = RegexOptions.None

        Dim sOpt$ = ""
        fnInstring = 0
        ' RightToLeft replaces None here, so a regex search for InstrRev covers the string up to
        ' iStart and returns the last match in that range.
        If isReverse Then rOptions = RegexOptions.RightToLeft

        'chk for regex
        If Regex.IsMatch(ssearch, "^/(.*)/([gmisw]{0,})", RegexOptions.IgnoreCase Or RegexOptions.Singleline) Then
            bRegex = True
            ' The detection pattern anchors only the leading slash. For example "/ab+c/i" becomes
            ' "ab+c/i", the last slash is found at position 5, sOptions becomes "i" and ssearch
            ' becomes "ab+c". Letters other than g, m, i, s and w are skipped.
            ssearch = Right(ssearch, ssearch.Length - 1)
            ' The > 1 test requires at least one character between the slashes. Otherwise
            ' everything after the leading slash is kept as the pattern and no flags are read.
            If Strings.InStrRev(ssearch, "/", -1, CompareMethod.Text) > 1 Then
                sOptions = Right(ssearch, ssearch.Length - Strings.InStrRev(ssearch, "/", -1, CompareMethod.Text))
                ssearch = Left(ssearch, ssearch.Length - (sOptions.Length + 1))
                For i As Integer = 1 To sOptions.Length
                    sOpt = Mid(sOptions, i, 1)
                    Select Case UCase(sOpt)
                        Case "G"
                            'no need for global, but won't break formula
                        Case "M"
                            rOptions = rOptions Or RegexOptions.Multiline
                        Case "S"
                            rOptions = rOptions Or RegexOptions.Singleline
                        Case "I"
                            rOptions = rOptions Or RegexOptions.IgnoreCase
                        Case "W"
                            rOptions = rOptions Or RegexOptions.IgnorePatternWhitespace
                    End Select
                Next
            End If
            ' Case-insensitivity can come from either the i flag or CompareMethod.Text. Either one
            ' is enough.
            If iComp = CompareMethod.Text Then rOptions = rOptions Or RegexOptions.IgnoreCase
        End If

        If bRegex = False Then
            Dim iComLeg As CompareMethod
            ' Any value other than Binary falls back to Text comparison.
            If iComp = CompareMethod.Binary Then iComLeg = CompareMethod.Binary Else iComLeg = CompareMethod.Text
            If isReverse = True Then
                Return Strings.InStrRev(sstr, ssearch, iStart, iComLeg)
            Else
                Return Strings.InStr(iStart, sstr, ssearch, iComLeg)
            End If
        Else
            regx = New Regex(ssearch, rOptions)
            ' iStart is 1-based, so for Instr the match begins at iStart - 1 and covers the rest of
            ' the string; for InstrRev it covers the string up to iStart, or all of it for -1.
            ' m.Index counts from the start of the whole string, so adding 1 gives a
            ' 1-based position, with 0 for no match as Strings.InStr returns.
            If isReverse Then
                ' -1 means the whole string, the same convention Strings.InStrRev uses.
                If iStart = -1 Then iStart = sstr.Length
                ' For example, InstrRev("abcabc", "/b/", -1, Binary) searches the range 0..6 right
                ' to left, matches at index 4 and returns 5.
                m = regx.Match(sstr, 0, iStart)
            Else
                ' For example, Instr(3, "abcabc", "/b/", Binary) searches from index 2 for length
                ' 4, matches at index 4 and returns 5. An iStart below 1 or above Length + 1 makes
                ' Regex.Match throw ArgumentOutOfRangeException.
                m = regx.Match(sstr, iStart - 1, sstr.Length - iStart + 1)
            End If
            If m.Success = True Then Return m.Index + 1
            Return 0
        End If
    End Function

    ''' <summary>
    ''' iNum is the maximum number of replacements, and -1 means all of them in both branches. The
    ''' flag parsing repeats the one in fnInstring.
    ''' </summary>
    Public Function Replace(ByVal sstr$, ByVal ssearch$, ByVal sreplace$, ByVal iStart%, ByVal iNum%, ByVal iComp As CompareMethod) As String
        Dim regx As Regex
        Dim rOptions As RegexOptions
        Dim bRegex As Boolean = False
        Dim sOptions$ = ""
        rOptions = RegexOptions.None
        Dim sOpt$ = ""


        'chk for regex
        If Regex.IsMatch(ssearch, "^/(.*)/([gmisw]{0,})", RegexOptions.IgnoreCase Or RegexOptions.Singleline) Then
            bRegex = True
            ssearch = Right(ssearch, ssearch.Length - 1)
            If Strings.InStrRev(ssearch, "/", -1, CompareMethod.Text) > 1 Then
                sOptions = Right(ssearch, ssearch.Length - Strings.InStrRev(ssearch, "/", -1, CompareMethod.Text))
                ssearch = Left(ssearch, ssearch.Length - (sOptions.Length + 1))
                For i As Integer = 1 To sOptions.Length
                    sOpt = Mid(sOptions, i, 1)
                    Select Case UCase(sOpt)
                        Case "G"
                            'no need for global, but won't break formula
                        Case "M"
                            rOptions = rOptions Or RegexOptions.Multiline
                        Case "S"
                            rOptions = rOptions Or RegexOptions.Singleline
                        Case "I"
                            rOptions = rOptions Or RegexOptions.IgnoreCase
                        Case "W"
                            rOptions = rOptions Or RegexOptions.IgnorePatternWhitespace
                    End Select
                Next
            End If
            If iComp = CompareMethod.Text Then rOptions = rOptions Or RegexOptions.IgnoreCase
        End If

        If bRegex = False Then
            Dim iComLeg As CompareMethod
            ' vbBinaryCompare is the same value as CompareMethod.Binary, so this branch behaves
            ' like the one in fnInstring.
            If iComp = vbBinaryCompare Then iComLeg = CompareMethod.Binary Else iComLeg = CompareMethod.Text
            ' Strings.Replace returns only the part of the string from iStart onward, so the
            ' characters before iStart are dropped from the result.
            Return Strings.Replace(sstr, ssearch, sreplace, iStart, iNum, iComLeg)
        Else
            regx = New Regex(ssearch, rOptions)
            ' Regex.Replace keeps the characters before the start offset, unlike the plain branch,
            ' and sreplace may use group references such as $1.
            Return regx.Replace(sstr, sreplace, iNum, iStart - 1)
        End If

    End Function


End Module
End Namespace
#End Region
