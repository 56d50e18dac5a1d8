' Loads a FIGlet font, either plain or zipped, and turns its glyphs into an AnsiFont made of
' ScreenChar grids. Both constructors produce font text and pass it to Init. Init parses the
' header and the comment block, then the glyphs for codes 33 to 126. UnZip extracts archives
' through Shell32 into a temporary folder. ReadTextFile and isFiglet both treat files of 20 bytes
' or fewer as unusable, so such files leave the font empty.
Imports System.IO
Imports ANSI_Editor.FontRenderer
Imports ANSI_Editor.Bin
Namespace Fonts
''' <summary>FIGlet font class</summary>
''' <remarks>FIG file format chararacters</remarks>
Public Class FigletFont

  Property Name As String

  Property HardBlank As String

  Property Height As Integer

  Property Baseline As Integer

  Property MaxWidth As Integer

  Property OldLayout As Boolean

  Property CommentLines As Integer

  Property PrintDirection As Integer

  Property FullLayout As Integer

  Property CodeTagCount As Integer

  Property Comment As String

  ReadOnly Property AnsiFont As AnsiFont


  ''' <summary>Initialize a font from a file</summary>
  ''' <param name="f"></param>
  Public Sub New(ByVal f As FileInfo)

    _AnsiFont = New AnsiFont

    Dim ff As String = ""
    Dim w As Byte() = ReadTextFile(f)
    ' Short files give an empty array, so ff stays empty; Init then fails the header check and
    ' defines no glyphs.
    If w.Length > 20 Then
      ' A leading "PK" marks a zip archive; anything else must start with the FIGlet signature to
      ' be read.
      If w(0) = Asc("P") And w(1) = Asc("K") Then

        ff = UnZip(f)
      ElseIf isFiglet(f.FullName) Then

        ff = Bin.BinFunctions.ConvertByteArrayToString(ReadTextFile(f), "ascii")
      End If

    End If
    ' The font takes the file name without its extension as its name.
    Init(ff, IO.Path.GetFileNameWithoutExtension(f.Name))

  End Sub
  ''' <summary>Initialize the font from a string</summary>
  ''' <param name="s">FIGLet font data </param>
  ''' <remarks></remarks>
  Public Sub New(ByVal s As String, ByVal name As String)
    _AnsiFont = New AnsiFont
    Init(s, name)
  End Sub

  Private Sub Init(ByVal s As String, ByVal name As String)
    Try
      _Name = name
      _AnsiFont.Name = name
      _AnsiFont.FontType = eAnsiFontTypes.AsciiFont
      _AnsiFont.PreviewInvalid = True

      Dim CurrentLine As Integer = 0
      _Comment = ""
      ' Line endings are normalised to LF so that Split yields exactly one entry per text line.
      s = Replace(s, vbCrLf, vbLf)
      s = Replace(s, vbCr, vbLf)
      Dim data() As String = Split(s, vbLf)
      Dim header As String = data(0)
      CurrentLine += 1
      If Microsoft.VisualBasic.Left(header, 5) = "flf2a" Then
        ' at least should be
        header = Right(header, header.Length - 5)
        _HardBlank = Microsoft.VisualBasic.Left(header, 1)
        header = Right(header, header.Length - 2)
        Dim ss() As String = Split(header, " ")

        ' Fields are matched by position, so the example gives Height 6, Baseline 5, MaxWidth 20,
        ' and OldLayout False (15 is not 1). An empty field from a doubled space is skipped but
        ' still uses up a position.
        For x = 0 To ss.Length - 1
          If IsNumeric(ss(x)) And Not (ss(x) = "") Then
            Select Case x
              Case 0
                _Height = ss(x)
              Case 1
                _Baseline = ss(x)
              Case 2
                _MaxWidth = ss(x)
              Case 3
                If CInt(ss(x)) = 1 Then
                  _OldLayout = True
                Else
                  _OldLayout = False
                End If
              Case 4
                _CommentLines = ss(x)
              Case 5
                _PrintDirection = ss(x)
              Case 6
                _FullLayout = ss(x)
              Case 7
                _CodeTagCount = ss(x)
            End Select
          End If
        Next

        ' Comment lines start at data(1); with CommentLines 3 this reads data(1) to data(3),
        ' leaving CurrentLine at 4. With 0 the loop does not run.
        For i = CurrentLine To CommentLines
          _Comment += data(i) & vbLf
          CurrentLine += 1
        Next
        Dim z As Integer
        ' Glyphs follow the comment block in code order 32 to 126, Height lines each. Code 32 is
        ' skipped by stepping past its lines.
        For Z = 32 To 126
          If Z = 32 Then
            ' we ignore this because all fonts including ansi fonts store this character.  we simply set the current line to after this one
            CurrentLine += Height
          Else

            Dim temp As Boolean = False
            ' The slot index is the code minus 33, so "!" (33) is slot 0 and "~" (126) is slot 93.
            _AnsiFont.Characters(Z - 33).Defined = True
            Dim MWW As Integer = 0
            Dim MWH As Integer = Height

            _AnsiFont.Characters(Z - 33).Initialize(_MaxWidth, Height)
            Dim emptymode As Integer = 0
            Dim hasemptychar As Boolean = False
            For y = 1 To Height

              Dim ln As String = data(CurrentLine)
              Dim hc As String = ""

              ' Each glyph line ends in an endmark; the last line of a glyph carries two, so two
              ' characters are stripped there and one elsewhere.
              If y = Me.Height Then
                ln = Microsoft.VisualBasic.Left(ln, ln.Length - 2)
              Else
                ln = Microsoft.VisualBasic.Left(ln, ln.Length - 1)
              End If

              ' emptymode counts lines that have any non-whitespace content.
              If Not ln.Trim = "" Then
                emptymode += 1
              End If

              If Not ln = "" Then
                ' This flags a line whose only visible character is the glyph's own code, which
                ' some fonts use as a placeholder.
                If ln.Trim.Length = 1 AndAlso Asc(ln.Trim) = Z Then
                  hasemptychar = True
                End If

                temp = True
                If ln.Length > MWW Then MWW = ln.Length

                For i = 1 To ln.Length
                  hc = Microsoft.VisualBasic.Mid(ln, i, 1)

                  Dim sc As ScreenChar
                  ' Hard blanks are stored as character 0, so the rendered glyph does not show the
                  ' hard-blank symbol.
                  If hc = HardBlank Then
                    sc = New ScreenChar(0, 7, 0, False, False)
                  Else
                    sc = New ScreenChar(Asc(hc), 7, 0, False, False)
                  End If

                  ' Copies into the cell the Initialize call already allocated, at row y-1 and
                  ' column i-1.
                  _AnsiFont.Characters(Z - 33).CharData(y - 1)(i - 1).Clone(sc)

                Next

              End If
              CurrentLine += 1
            Next


            ' Exactly one non-blank line holding only the glyph's own character marks a
            ' placeholder. Such a glyph is undefined and its data is cleared.
            If hasemptychar = True And emptymode = 1 Then
              'we should have only char 32 with hard blank because that is considered the 'empty' character
              temp = False 'there is no real data
              MWW = 0
              MWH = 0
              _AnsiFont.Characters(Z - 33).CharData.Clear()
            ElseIf temp = False Then
              MWH = 0
            End If

            _AnsiFont.Characters(Z - 33).Defined = temp
            _AnsiFont.Characters(Z - 33).MaxHeight = MWH
            _AnsiFont.Characters(Z - 33).MaxWidth = MWW


          End If
        Next

        ' Smushing points depend on all glyph data, so they are computed only after every slot has
        ' been filled.
        _AnsiFont.ReCalcSmushingPoints()
      End If
    Catch ex As Exception

      ' If any step throws, the error is written to the console and the font keeps whatever was
      ' parsed before the failure.
      Console.WriteLine("Error Initializing Figlet Font. " & ex.Message)
    End Try
  End Sub


  Public Function UnZip(ByVal f As FileInfo) As String
    Dim ret As String = ""
    Dim d As IO.DirectoryInfo
    Dim dir2 As Shell32.Folder
    Dim dir As Shell32.Folder
    Dim s As Shell32.Shell
    Dim zfile As String = f.FullName
    Dim g As New Guid("13709620-C279-11CE-A49E-444553540000")

    s = New Shell32.Shell
    Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    IO.Directory.CreateDirectory(path)
    ' The shell opens only files with a .zip extension as folders, so any other archive is first
    ' copied into the temp folder under a ".ZIP" name.
    If f.Extension.ToUpper = ".ZIP" Then

    Else
      zfile = IO.Path.Combine(path, f.Name & ".ZIP")
      f.CopyTo(zfile)

    End If
    dir2 = s.NameSpace(path)

    dir = s.NameSpace(zfile)
    dir2.CopyHere(dir.Items(), 4)
    d = New IO.DirectoryInfo(path)
    For Each g1 As IO.FileInfo In d.GetFiles
      ' The copied archive itself is skipped. If several FIGlet files are extracted, each one
      ' overwrites ret, so the last one wins.
      If Not g1.FullName = zfile And isFiglet(g1.FullName) Then
        Dim bytes() As Byte = ReadTextFile(g1)

        ret = BinFunctions.ByteArrayToString(bytes)

      End If

    Next
    Try
      ' A failed cleanup of the temp folder is ignored; the text has already been read.
      IO.Directory.Delete(path, True)
    Catch ex As Exception
    End Try


    Return ret
  End Function

  Public Function ReadTextFile(ByVal f As FileInfo) As Byte()

    Dim ret(-1) As Byte
    ' Missing files and files of 20 bytes or fewer give an empty array; otherwise the whole file
    ' is read with a single Read call.
    If f.Exists And f.Length > 20 Then
      Dim s As FileStream = f.OpenRead
      ReDim ret(CInt(f.Length - 1))
      s.Read(ret, 0, CInt(f.Length))
      s.Close()

    End If
    Return ret

  End Function

  Public Function isFiglet(ByVal f As String) As Boolean
    Dim ret As Boolean
    Dim x As New IO.FileInfo(f)

    ret = False
    If x.Exists And x.Length > 20 Then
      Dim s As FileStream = x.OpenRead
      Dim buffer(4) As Byte
      s.Read(buffer, 0, 5)
      s.Close()
      s.Dispose()

      ' Only the first five bytes are compared against the "flf2a" signature.
      If buffer(0) = Asc("f") And buffer(1) = Asc("l") And buffer(2) = Asc("f") And buffer(3) = Asc("2") And buffer(4) = Asc("a") Then
        ret = True
      End If
    End If
    x = Nothing
    Return ret
  End Function
End Class

End Namespace
