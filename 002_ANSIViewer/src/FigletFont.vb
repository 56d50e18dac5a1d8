' Loads a FIGlet font from a plain font file, from a zip archive containing one, or from a string,
' and turns each printable character's glyph into ScreenChar cells inside an AnsiFont. The file
' constructor reads the bytes, extracts the archive through the Windows Shell if the first two
' bytes mark a zip, or otherwise checks the file signature, then hands the text to Init. Init
' parses the header fields, skips the comment block, reads Height lines per character from code 32
' to 126 in order, and finally recalculates smushing points. Any parse error is caught and written
' to the console, leaving whatever was filled so far.
Option Explicit On
Option Infer Off
Imports Vb = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports ANSI_Viewer.Fonts
Imports ANSI_Viewer.Bin
Imports Shell32

Public Class FigletFont

    Public Property Name As String
    Public Property HardBlank As String
    Public Property Height As Integer
    Public Property Baseline As Integer
    Public Property MaxWidth As Integer
    Public Property OldLayout As Boolean
    Public Property CommentLines As Integer
    Public Property PrintDirection As Integer
    Public Property FullLayout As Integer
    Public Property CodeTagCount As Integer
    Public Property Comment As String
    Public ReadOnly Property AnsiFont As New AnsiFont()

    Public Sub New(ByVal f As FileInfo)

        Dim filedata As String = ""
        Dim rawcontents() As Byte

        rawcontents = ReadTextFile(f)
        ' Files of 20 bytes or fewer, or unrecognised files, leave filedata empty, so Init finds
        ' no header and the font only gets its name and type.
        If rawcontents.Length > 20 Then
            If rawcontents(0) = 80 And rawcontents(1) = 75 Then ' .ZIP file
                filedata = UnZip(f)
            ElseIf isFiglet(f.FullName) Then ' It's a .FLF font file
                filedata = BinFunctions.ByteArrayToString(ReadTextFile(f))
            End If
        End If
        Init(filedata, Path.GetFileNameWithoutExtension(f.Name))
    End Sub

    Public Sub New(ByVal s As String, ByVal name As String)
        Init(s, name)
    End Sub

    Private Sub Init(ByVal s As String, ByVal name As String)
        Try
            Dim lines() As String
            Dim linecount As Integer
            Dim headerline As String
            Dim headers() As String
            Dim headeridx As Integer, i As Integer, k As Integer
            Dim hasdata, hasnonblank As Boolean
            Dim charwidth As Integer, charheight As Integer, co As Integer
            Dim testchar, c As String
            Dim j As Integer


            _Name = name
            AnsiFont.Name = name
            AnsiFont.FontType = eAnsiFontTypes.AsciiFont
            AnsiFont.PreviewInvalid = True
            _Comment = ""
            linecount = 0
            ' CRLF is replaced before lone CR so that each CRLF pair becomes a single LF rather
            ' than two.
            s = Replace(s, vbCrLf, vbLf) ' Change all CRLF to LF
            s = Replace(s, vbCr, vbLf) ' Change all CR to LF
            ' Split all lines into the array of lines
            lines = Split(s, vbLf)
            headerline = lines(0)
            linecount = linecount + 1
            ' Parsing only happens when the first line starts with the signature; otherwise every
            ' glyph stays as AnsiFont created it.
            If Left(headerline, 5) = "flf2a" Then
                ' It's a header
                headerline = Right(headerline, headerline.Length - 5) ' Strip off the first 5 characters
                _HardBlank = Left(headerline, 1)
                ' Example: a header "flf2a$ 6 5 ..." gives HardBlank "$" and leaves "6 5 ..." for
                ' the numeric fields.
                headerline = Right(headerline, headerline.Length - 2) ' Strip off HardBlank and next space
                headers = Split(headerline)
                ' Fields are positional, so an empty entry produced by repeated spaces still takes
                ' an index and shifts the later fields.
                For headeridx = 0 To headers.Length - 1
                    If IsNumeric(headers(headeridx)) And Not headers(headeridx) = "" Then
                        Select Case headeridx
                            Case 0
                                _Height = CInt(headers(headeridx))
                            Case 1
                                _Baseline = CInt(headers(headeridx))
                            Case 2
                                _MaxWidth = CInt(headers(headeridx))
                            Case 3
                                ' OldLayout is true only when the field is exactly 1.
                                If CInt(headers(headeridx)) = 1 Then
                                    _OldLayout = True
                                Else
                                    _OldLayout = False
                                End If
                            Case 4
                                _CommentLines = CInt(headers(headeridx))
                            Case 5
                                _PrintDirection = CInt(headers(headeridx))
                            Case 6
                                _FullLayout = CInt(headers(headeridx))
                            Case 7
                                _CodeTagCount = CInt(headers(headeridx))
                            Case Else
                                ' Ignore any other header fields - they're not supported by this version
                        End Select
                    End If
                Next
                ' Now read the comment lines
                For i = linecount To CommentLines
                    _Comment = _Comment & lines(i) & vbLf
                    linecount = linecount + 1
                Next

                For j = 32 To 126
                    ' Space Is Always Empty And Has a Height of Font Height
                    If j = 32 Then
                        ' The space glyph is not stored, but its Height lines are skipped so later
                        ' glyphs stay aligned; Characters is indexed by code minus 33, so '!' sits
                        ' at index 0.
                        linecount = linecount + Height
                    Else
                        hasdata = False
                        AnsiFont.Characters(j - 33).Defined = True
                        charwidth = 0
                        charheight = Height
                        ' Each glyph is first sized to MaxWidth by Height cells, then filled row
                        ' by row.
                        AnsiFont.Characters(j - 33).Initialize(_MaxWidth, Height) ' Size the character to maximum
                        co = 0  ' Character Offset index
                        hasnonblank = False
                        For k = 1 To Height
                            c = lines(linecount)
                            testchar = ""
                            ' Drops the trailing endmark character from each glyph row, and two
                            ' characters from the final row.
                            If k = Height Then
                                c = Left$(c, c.Length - 2)
                            Else
                                c = Left$(c, c.Length - 1)
                            End If
                            ' co counts the rows that still hold something after trimming
                            ' whitespace.
                            If Not (c.Trim = "") Then
                                co = co + 1
                            End If
                            If Not c = "" Then
                                ' Marks a row whose only visible content is the character being
                                ' defined.
                                If c.Trim.Length = 1 AndAlso Asc(c.Trim) = j Then
                                    hasnonblank = True
                                End If
                                hasdata = True
                                If c.Length > charwidth Then charwidth = c.Length
                                For i = 1 To c.Length
                                    testchar = Mid$(c, i, 1)
                                    Dim sc As ScreenChar
                                    If testchar = HardBlank Then
                                        ' Hardblank positions are stored as character code 0
                                        ' rather than as the hardblank glyph itself.
                                        sc = New ScreenChar(0, 7, 0, False, False)
                                    Else
                                        sc = New ScreenChar(CByte(Asc(testchar)), 7, 0, False, False)
                                    End If
                                    ' Copies the new cell into row k-1, column i-1 of the
                                    ' pre-sized glyph.
                                    AnsiFont.Characters(j - 33).CharData(k - 1)(i - 1).Clone(sc)
                                Next
                            End If
                            linecount = linecount + 1
                        Next
                        ' A glyph whose single non-blank row is just its own character is treated
                        ' as having no data, so its cells are cleared and its size set to zero.
                        If hasnonblank And co = 1 Then ' This is probably an extraneous CharCode line. i.e. The file contains a char name for this char, but the data is a blank character. ignore the blank Data
                            hasdata = False
                            charwidth = 0
                            charheight = 0
                            AnsiFont.Characters(j - 33).CharData.Clear() ' Set the contents empty
                        ElseIf Not hasdata Then
                            ' A glyph with every row empty is marked undefined; charwidth is
                            ' already 0 in this case.
                            charheight = 0
                        End If
                        AnsiFont.Characters(j - 33).Defined = hasdata
                        AnsiFont.Characters(j - 33).MaxHeight = charheight
                        AnsiFont.Characters(j - 33).MaxWidth = charwidth
                    End If
                Next
                ' Runs once after every glyph has been loaded.
                AnsiFont.ReCalcSmushingPoints()
            End If
        Catch ex As Exception
            Console.WriteLine("Error Initializing Figlet Font. " & ex.Message)
        End Try

    End Sub

    Public Function UnZip(ByVal f As FileInfo) As String
        Dim retstring As String = ""
        Dim src As String = f.FullName
        Dim comp As Folder

        Dim shellfolder As Folder
        Dim shell As New Shell
        ' Extraction goes into a new randomly named folder under the temp directory, which is
        ' deleted at the end.
        Dim tmp As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName())
        Dim ZipFile As String = ""
        System.IO.Directory.CreateDirectory(tmp)
        If Not f.Extension.ToUpper = ".ZIP" Then
            ' A file without a .ZIP extension is copied into the temp folder under a .ZIP name
            ' before the Shell namespace opens it as an archive.
            ZipFile = System.IO.Path.Combine(tmp, f.Name & ".ZIP")
            f.CopyTo(ZipFile)
            src = ZipFile
        End If
        shellfolder = shell.NameSpace(tmp)
        comp = shell.NameSpace(src)
        shellfolder.CopyHere(comp.Items(), 4)

        Dim d As New DirectoryInfo(tmp)

        For Each fi As FileInfo In d.GetFiles()
            ' The copied archive itself is skipped; if several extracted files pass the signature
            ' check, the last one enumerated supplies the result, and an empty string is returned
            ' when none do.
            If Not fi.FullName = src And isFiglet(fi.FullName) Then
                Dim rawdata() As Byte = ReadTextFile(fi)
                retstring = BinFunctions.ByteArrayToString(rawdata)
            End If
        Next
        Try
            ' Failure to delete the temp folder is ignored, so the extracted text is still
            ' returned.
            System.IO.Directory.Delete(tmp, True)
        Catch ex As Exception
        End Try
        Return retstring
    End Function
    Public Function ReadTextFile(ByVal f As FileInfo) As Byte()
        Dim ret() As Byte = {}
        ' Returns an empty array for a missing file or one of 20 bytes or fewer, which is why
        ' callers test the length before using the result.
        If f.Exists And f.Length > 20 Then
            Dim fs As FileStream = f.OpenRead
            ReDim ret(0 To f.Length - 1)
            fs.Read(ret, 0, f.Length)
            fs.Close()
        End If
        Return ret
    End Function
    Public Function isFiglet(ByVal f As String) As Boolean
        Dim fi As New FileInfo(f)

        isFiglet = False
        If fi.Exists And fi.Length > 20 Then
            Dim fs As FileStream = fi.OpenRead
            Dim buf(0 To 4) As Byte
            fs.Read(buf, 0, 5)
            fs.Close()
            fs.Dispose()
            ' Compares the first five bytes against a fixed signature; a missing file or one of 20
            ' bytes or fewer is never treated as a font.
            If buf(0) = 102 And buf(1) = 108 And buf(2) = 102 And buf(3) = 50 And buf(4) = 97 Then
                isFiglet = True
            End If
        End If
        fi = Nothing
    End Function
End Class
