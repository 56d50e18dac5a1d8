' Reads the head and tail of one file and classifies it. The constructor reads up to 4096 leading
' bytes and the last 128, and parses a SAUCE record when the tail starts with that word. It then
' passes the head and the lowercased extension to Detect. Detect tries fonts, then media
' signatures, then text markers, and returns the first match. Only the text checks consult
' ExclExt, so a media signature wins whatever the extension.
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' File-type detection for one file of the list: the kind of file found in its bytes (the
''' sub-type) and its SAUCE record. The viewer picks its renderer from the sub-type; a file
''' without one is shown by its extension (ExclExt).
''' </summary>
Public Class FTDetector
    Public Enum FTypes
        Text
        Font
        Audio
        Video
    End Enum

    Public Enum FTypes_Sub
        ANSI
        ATEF
        TDF
        AVT
        PCB
        WC2
        WC3
        UTF8
        UTF16
        MP3
        OGG
        OGA
        AAC
        M4A
        F4A
        WAV
        AVI
        WMV
        MPG
        MKV
        MP4
        MOV
        VOB
        i3PG
        OGV
        M4V
    End Enum

    Public Class FileSubType
        Public Property Typ As FTypes
        Public Property SubType As FTypes_Sub
        Public Sub New(t As FTypes, s As FTypes_Sub)
            Typ = t
            SubType = s
        End Sub
    End Class

    Private Shared ReadOnly oExclExt As New ExclExt

    Public ReadOnly Property FileName As String
    Public ReadOnly Property SubType As FileSubType
    Public ReadOnly Property bHasSauce As Boolean
    Public ReadOnly Property SauceMetaData As SauceMeta

    Public Sub New(ByVal sFile As String)
        FileName = sFile
        Dim aHead As Byte()
        Dim aTail As Byte() = Nothing
        ' FileShare.ReadWrite lets the file be read while another program holds it open for
        ' writing.
        Using fs As New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            ' An empty file gives an empty head, and each of Detect's checks then falls through to
            ' Nothing.
            ReDim aHead(CInt(Math.Min(fs.Length, 4096)) - 1)
            fs.Read(aHead, 0, aHead.Length)
            ' The SAUCE record sits in the last 128 bytes; a shorter file gets no tail and no
            ' SAUCE.
            If fs.Length >= 128 Then
                ReDim aTail(127)
                fs.Position = fs.Length - 128
                fs.Read(aTail, 0, 128)
            End If
        End Using
        If aTail IsNot Nothing AndAlso Text.Encoding.ASCII.GetString(aTail, 0, 5) = "SAUCE" Then
            _SauceMetaData = New SauceMeta
            _SauceMetaData.GetFromByteArray(aTail, 0)
            _bHasSauce = True
        End If
        _SubType = Detect(aHead, Path.GetExtension(sFile).ToLower)
    End Sub

    ''' <summary>
    ''' A prefix reaching past the array's end counts as no match instead of throwing.
    ''' </summary>
    Private Shared Function StartsWith(a As Byte(), off As Integer, s As String) As Boolean
        If a.Length < off + s.Length Then Return False
        Return Text.Encoding.ASCII.GetString(a, off, s.Length) = s
    End Function

    ''' <summary>Finds the sub-type from the first bytes of a file; Nothing when none fits.</summary>
    Public Shared Function Detect(ByVal a As Byte(), ByVal sExt As String) As FileSubType
        ' Fonts. An ATE font is an IFF "FORM" of type "ANSIFONT", which an ID3 tag may precede.
        Dim iForm As Integer = 0
        ' The ID3 size takes seven bits from each of bytes 6 to 9, plus the 10-byte header. Size
        ' bytes 00 00 02 01 give 2 << 7 Or 1 = 257, so FORM is looked for at 267. A tag longer
        ' than the head puts FORM out of reach, and the file becomes MP3 below.
        If StartsWith(a, 0, "ID3") AndAlso a.Length > 10 Then iForm = 10 + ((a(6) And &H7F) << 21 Or (a(7) And &H7F) << 14 Or (a(8) And &H7F) << 7 Or (a(9) And &H7F))
        If StartsWith(a, iForm, "FORM") AndAlso StartsWith(a, iForm + 8, "ANSIFONT") Then Return New FileSubType(FTypes.Font, FTypes_Sub.ATEF)
        If sExt = ".atef" Then Return New FileSubType(FTypes.Font, FTypes_Sub.ATEF)
        If a.Length > 19 AndAlso a(0) = &H13 AndAlso StartsWith(a, 1, "TheDraw FONTS file") Then Return New FileSubType(FTypes.Font, FTypes_Sub.TDF)

        ' Media containers by their signatures.
        If StartsWith(a, 0, "RIFF") AndAlso StartsWith(a, 8, "WAVE") Then Return New FileSubType(FTypes.Audio, FTypes_Sub.WAV)
        If StartsWith(a, 0, "RIFF") AndAlso StartsWith(a, 8, "AVI ") Then Return New FileSubType(FTypes.Video, FTypes_Sub.AVI)
        ' An ID3 head that is not a font is MP3. Otherwise MP3 needs FF followed by FA or FB, as
        ' the mask FE allows.
        If StartsWith(a, 0, "ID3") OrElse (a.Length > 1 AndAlso a(0) = &HFF AndAlso (a(1) And &HFE) = &HFA) Then Return New FileSubType(FTypes.Audio, FTypes_Sub.MP3)
        ' The mask F6 accepts FF followed by F0, F1, F8 or F9, none of which the MP3 test above
        ' takes.
        If a.Length > 1 AndAlso a(0) = &HFF AndAlso (a(1) And &HF6) = &HF0 Then Return New FileSubType(FTypes.Audio, FTypes_Sub.AAC)
        If StartsWith(a, 0, "OggS") Then
            ' The whole head is searched for "theora"; a Theora header past 4096 bytes leaves the
            ' file as audio.
            Dim sHead As String = Text.Encoding.ASCII.GetString(a)
            If sHead.Contains("theora") Then Return New FileSubType(FTypes.Video, FTypes_Sub.OGV)
            Return New FileSubType(FTypes.Audio, If(sExt = ".oga", FTypes_Sub.OGA, FTypes_Sub.OGG))
        End If
        If a.Length > 3 AndAlso a(0) = &H30 AndAlso a(1) = &H26 AndAlso a(2) = &HB2 AndAlso a(3) = &H75 Then Return New FileSubType(FTypes.Video, FTypes_Sub.WMV)
        If a.Length > 3 AndAlso a(0) = &H1A AndAlso a(1) = &H45 AndAlso a(2) = &HDF AndAlso a(3) = &HA3 Then Return New FileSubType(FTypes.Video, FTypes_Sub.MKV)
        ' An MPEG start code 00 00 01 followed by BA or B3. Only the .vob extension tells VOB from
        ' MPG.
        If a.Length > 3 AndAlso a(0) = 0 AndAlso a(1) = 0 AndAlso a(2) = 1 AndAlso (a(3) = &HBA OrElse a(3) = &HB3) Then
            Return New FileSubType(FTypes.Video, If(sExt = ".vob", FTypes_Sub.VOB, FTypes_Sub.MPG))
        End If
        ' The brand sits in bytes 8 to 11 after "ftyp". An unlisted brand not starting with "3g"
        ' is taken as MP4.
        If StartsWith(a, 4, "ftyp") Then
            Dim sBrand As String = Text.Encoding.ASCII.GetString(a, 8, 4)
            Select Case sBrand
                Case "M4A " : Return New FileSubType(FTypes.Audio, FTypes_Sub.M4A)
                Case "F4A " : Return New FileSubType(FTypes.Audio, FTypes_Sub.F4A)
                Case "M4V " : Return New FileSubType(FTypes.Video, FTypes_Sub.M4V)
                Case "qt  " : Return New FileSubType(FTypes.Video, FTypes_Sub.MOV)
            End Select
            If sBrand.StartsWith("3g") Then Return New FileSubType(FTypes.Video, FTypes_Sub.i3PG)
            Return New FileSubType(FTypes.Video, FTypes_Sub.MP4)
        End If
        ' Text kinds, only for files that the extension table does not give another kind.
        If oExclExt.ContainsKey(sExt) AndAlso CType(oExclExt(sExt), FileTyp) <> FileTyp.AnsiAscii Then Return Nothing
        If a.Length > 2 AndAlso a(0) = &HEF AndAlso a(1) = &HBB AndAlso a(2) = &HBF Then Return New FileSubType(FTypes.Text, FTypes_Sub.UTF8)
        If a.Length > 1 AndAlso ((a(0) = &HFF AndAlso a(1) = &HFE) OrElse (a(0) = &HFE AndAlso a(1) = &HFF)) Then Return New FileSubType(FTypes.Text, FTypes_Sub.UTF16)
        Dim sText As String = Text.Encoding.GetEncoding(437).GetString(a)
        ' WC3 is tried before PCB and ANSI, so a head holding both @xx@ codes and escape sequences
        ' counts as WC3. The .wc3 extension forces it.
        If sExt = ".wc3" OrElse Regex.IsMatch(sText, "@[0-9A-Fa-f]{2}@") Then Return New FileSubType(FTypes.Text, FTypes_Sub.WC3)
        If Regex.IsMatch(sText, "@X[0-9A-Fa-f]{2}") Then Return New FileSubType(FTypes.Text, FTypes_Sub.PCB)
        ' ESC followed by "[" marks ANSI escape sequences; a .wc2 file with them becomes WC2.
        If sText.Contains(ChrW(27) & "[") Then
            Return New FileSubType(FTypes.Text, If(sExt = ".wc2", FTypes_Sub.WC2, FTypes_Sub.ANSI))
        End If
        ' AVT is the last guess: character 22 followed by 1 anywhere in the head.
        If sText.Contains(ChrW(22) & ChrW(1)) Then Return New FileSubType(FTypes.Text, FTypes_Sub.AVT)
        Return Nothing
    End Function
End Class
