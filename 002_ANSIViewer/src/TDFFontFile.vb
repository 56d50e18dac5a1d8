Imports System.Runtime.InteropServices
Imports System.IO
Imports ANSI_Viewer.Bin
Imports ANSI_Viewer.Fonts

Public Class TDFFontFile

  Friend numadded As Integer = 0
  Friend numskipped As Integer = 0
  Friend numover As Integer = 0
  Friend numdupes As Integer = 0
  Friend numrenamed As Integer = 0
  Friend numprocessed As Integer = 0

  Friend loadmessage As String = ""
  Friend bLoadFinished As Boolean = False
  Friend sImportSkipped As String = ""
  Friend sImportDupes As String = ""
  Friend sImportOver As String = ""
  Friend sImportRenamed As String = ""
  Friend sImportAdded As String = ""
  Friend bImportAbort As Boolean = False

  Private tdffonts As List(Of TDFFont) = Nothing
  Private fonts As AnsiFonts = Nothing

  Private lFontOff As Long = 0
  Private iBlockSize As Integer = 0
  Private oBin As BinFileReader
  Private bInvalidFontFile As Boolean = True

  Public AFNTList As AnsiFonts = Nothing
  Public TDFList As List(Of TDFFont) = Nothing

  Public DefaultExists As String = "r"
  Public ShowErrorMessages As Boolean = True
  Public ShoWDialogMessages As Boolean = True

  Public Event ReadError(ByVal errorCode As Integer, ByVal errorMsg As String)
  Public Event LoadFinished(ByVal numProc As Integer, ByVal numSkipped As Integer, ByVal numAutoRen As Integer, ByVal numOverw As Integer, ByVal numDupes As Integer, ByVal numAdded As Integer)

  Public Function FontExists(ByVal sFontName As String) As Integer
    Dim retval As Integer = -1

    If fonts.Count > 0 Then
      For i As Integer = 0 To (fonts.Count - 1)
        ' Matching ignores case and returns the first hit.
        If fonts.Item(i).Name.ToLower = sFontName.ToLower = True Then
          retval = i
          Exit For
        End If
      Next
    End If
    Return retval
  End Function

  Public DefaultFontIndex As Byte = 0

  Public Property FontFileName() As String = ""

  Sub New(Optional ByVal sFile As String = "")
    _FontFileName = sFile
  End Sub

  Public Sub Initialize(Optional ByVal sFile As String = "")
    If sFile = "" Then sFile = _FontFileName
    AFNTList = ImportTDF(sFile)
    TDFList = Me.tdffonts
  End Sub

  Public Function LoadTDF(Optional ByVal sFile As String = "") As List(Of TDFFont)
    If sFile = "" Then sFile = _FontFileName
    Processing(sFile)
    TDFList = Me.tdffonts
    AFNTList = Me.fonts

    Return Me.tdffonts
  End Function

  Public Function ImportTDF(Optional ByVal sFile As String = "") As AnsiFonts
    If sFile = "" Then sFile = _FontFileName
    Processing(sFile)

    TDFList = Me.tdffonts
    AFNTList = Me.fonts
    Return Me.fonts
  End Function

  Private Sub Processing(ByVal sFile As String)
    ' Starting as invalid means any header mismatch below raises the format error.
    bInvalidFontFile = True
    fonts = New AnsiFonts
    tdffonts = New List(Of TDFFont)
    oBin = New BinFileReader(sFile)
    If Not oBin.ReadFile(-1) Then
      RaiseEvent ReadError(1, "Unable to Read File '" & sFile & "'")
      If ShowErrorMessages Then
        MsgBox("Unable to Read File '" & sFile & "'", , "IO Exception")
      End If
      Exit Sub
    End If

    lFontOff = 233
    iBlockSize = 0

    ' The header is a &H13 byte, 18 bytes of text, then the five marker bytes. Reading them leaves
    ' the reader at the first font.
    If oBin.ReadByte = &H13 Then

      Dim sHeaderOK As String = BinFunctions.ByteArrayToString(oBin.ReadBytes(18))
      If sHeaderOK = "TheDraw FONTS file" Then
        Dim bh1 As String = BinFunctions.ConvertByteArrayToHex(oBin.ReadBytes(5))
        If bh1 = "1A55AA00FF" Then
          bInvalidFontFile = False
          ReadFonts()
          lFontOff = 233
          iBlockSize = 0
        End If
      End If
    End If
    If bInvalidFontFile Then
      RaiseEvent ReadError(2, sFile & " is not a TheDraw Fonts File.")
      If ShowErrorMessages Then
        MsgBox(sFile & " is not a TheDraw Fonts File.", , "Invalid Source File Format")
       End If
    End If
  End Sub

  Public Sub ReadFonts()

    Dim tmpFont As AnsiFont

    tmpFont = ReadFont()

    If tmpFont IsNot Nothing Then
      If numprocessed = 0 Then
        numadded = 0
        numskipped = 0
        numover = 0
        numdupes = 0
        numrenamed = 0
        sImportSkipped = ""
        sImportDupes = ""
        sImportOver = ""
        sImportRenamed = ""
        sImportAdded = ""
      End If
      Dim fIndex As Integer = FontExists(tmpFont.Name)
      Dim sAction As String = DefaultExists
      ' Without dialogs there is nobody to ask, so asking falls back to auto-rename.
      If ShoWDialogMessages = False And sAction = "a" Then
        sAction = "r"
      End If

      numprocessed += 1

      If fIndex <> -1 Then
        Select Case sAction
          ' These codes are used as given; only "a" asks the user.
          Case "d", "s", "o", "r"
          Case "a"
            Dim oModalMessage As New ModalMessage("A Font with the title '" & tmpFont.Name & "' already exists in the collection." & vbCrLf & "What would you like to do now?", "Font Exists")
            Select Case oModalMessage.ShowDialog
              Case Windows.Forms.DialogResult.Yes : sAction = "o"
              Case Windows.Forms.DialogResult.No : sAction = "s"
              Case Windows.Forms.DialogResult.Ignore : sAction = "d"
              Case Windows.Forms.DialogResult.Retry : sAction = "r"
              ' Abort stops reading further fonts but still produces the report.
              Case Windows.Forms.DialogResult.Abort : bImportAbort = True
            End Select
        End Select

        If bImportAbort = False Then
          Select Case sAction
            Case "d"
              sImportDupes = sImportDupes & " - " & tmpFont.Name & vbCrLf
              fonts.Add(tmpFont)
              numdupes += 1
            Case "o"
              sImportOver = sImportOver & " - " & tmpFont.Name & vbCrLf
              fonts.Item(fIndex) = tmpFont
              numover += 1
            Case "s"
              sImportSkipped = sImportSkipped & " - " & tmpFont.Name & vbCrLf
              numskipped += 1
            Case "r"
              Dim newfname As String = tmpFont.Name
              ' Long names are cut to 11 characters before a numeric suffix starting at 2 is
              ' added. For example, "VeryLongFontX" becomes "VeryLongFon2".
              If newfname.Length > 12 Then
                newfname = Microsoft.VisualBasic.Left(newfname, 11)
              End If
              Dim fCount As Integer = 2
              Dim newFontName As String = newfname & fCount.ToString

              Dim renamed As Boolean = False
              Dim bAborted As Boolean = False
              While renamed = False
                Dim idxVerify As Integer = FontExists(newFontName)
                If idxVerify = -1 Then
                  renamed = True
                Else
                  fCount += 1
                  ' When the counter gains a digit (10, 100, and so on) and the name would pass 12
                  ' characters, one character is dropped from the base. For example,
                  ' "Abcdefghijk9" is taken, so the next try is "Abcdefghij10".
                  If Microsoft.VisualBasic.Left(fCount.ToString, 1) = "1" And Microsoft.VisualBasic.Right(fCount.ToString, 1) = "0" Then
                    If (newfname.Length + fCount.ToString.Length) > 12 Then
                      newfname = Microsoft.VisualBasic.Left(newfname, newfname.Length - 1)
                      ' If the base runs out of characters, the font is counted as skipped instead
                      ' of renamed.
                      If newfname.Length = 0 Then
                        renamed = True
                        bAborted = True
                      End If
                    End If
                  End If
                  newFontName = newfname & fCount.ToString
                End If
              End While

              If bAborted = False Then
                sImportRenamed = sImportRenamed & " - " & tmpFont.Name & " -> " & newFontName & vbCrLf
                tmpFont.Name = newFontName
                fonts.Add(tmpFont)
                numrenamed += 1
              Else
                sImportSkipped = sImportSkipped & " - " & tmpFont.Name & vbCrLf
                numskipped += 1
              End If
          End Select
        End If

      Else

        fonts.Add(tmpFont)
        sImportAdded = sImportAdded & " - " & tmpFont.Name & vbCrLf
        numadded += 1
      End If
    Else

      bImportAbort = True

    End If

    If bImportAbort = False Then
      If oBin.EOF = False Then
        Dim bh1 As Byte()
        bh1 = oBin.ReadBytes(4)
        If BinFunctions.ConvertByteArrayToHex(bh1) = "55AA00FF" Then
          ' This advances the base to the next font's data, matching the off2 arithmetic in
          ' ReadFont. For example, with base 233 and a block size of 1000, the next base is 233 +
          ' 1000 + 213 = 1446.
          lFontOff = lFontOff + (iBlockSize + 212 + 1)
          ReadFonts()
        Else
          bLoadFinished = True
        End If
      Else
        bLoadFinished = True
      End If
    Else
      bLoadFinished = True
    End If

    If bLoadFinished = True Then
      If bImportAbort Then
        loadmessage = "Font Import Aborted (" & numprocessed & ")!" & vbCrLf & vbCrLf
      Else
        loadmessage = "Font Import Finished (" & numprocessed & ")!" & vbCrLf & vbCrLf
      End If
      If numskipped > 0 Then loadmessage &= "Skipped Fonts (" & numskipped & ")" & vbCrLf & sImportSkipped
      If numrenamed > 0 Then loadmessage &= "Auto-Renamed (" & numrenamed & ")" & vbCrLf & sImportRenamed
      If numover > 0 Then loadmessage &= "Overwritten (" & numover & ")" & vbCrLf & sImportOver
      If numdupes > 0 Then loadmessage &= "Duplicates (" & numdupes & ")" & vbCrLf & sImportDupes
      If numadded > 0 Then loadmessage &= "Fresh Added (" & numadded & ")" & vbCrLf & sImportAdded

      RaiseEvent LoadFinished(numprocessed, numskipped, numrenamed, numover, numdupes, numadded)

      ' Outer ReadFonts frames check this flag after the nested call returns, so clearing it here
      ' means only the innermost frame builds the report and raises LoadFinished.
      bLoadFinished = False
      bImportAbort = False
      numprocessed = 0
      If ShoWDialogMessages Then
        MsgBox(loadmessage, , "Fonts Loaded")
      End If
      loadmessage = ""

    End If


  End Sub

  Public Function ReadFont() As AnsiFont

    Dim offset As Long
    Dim iRead As Byte

    Try
      ' The marker that was just read is four bytes long, so the font record is taken to start at
      ' the marker.
      offset = oBin.CurrentPosition - 4
      Dim off1 As Long = offset + 212
      Dim off2 As Long = off1 + 1
      Dim blockEnd As Long = 0


      'Read 12 byte font name (length first)
      iRead = oBin.ReadByte
      Dim fontname As String = BinFunctions.ConvertByteArrayToString(oBin.ReadBytes(iRead), "ascii")
      ' The name field holds 12 bytes after the length byte, and 4 more bytes follow. For example,
      ' a 5-byte name means skipping 11 bytes.
      Dim iSkip As Integer = 12 - iRead + 4
      oBin.Seek(iSkip)

      Dim font_type As Byte = oBin.ReadByte
      Dim letter_spacing As Byte = CByte(BinFunctions.Larger(oBin.ReadByte - 1, 0))

      Dim atype As eAnsiFontTypes = eAnsiFontTypes.AnsiFont
      ' Every type other than 2 is treated as plain text without colour.
      If font_type <> TDFFont.eFontType.Color Then atype = eAnsiFontTypes.AsciiFont
      Dim newAnsiFont As New AnsiFont(fontname, "", atype)

      Dim newFont As New TDFFont(fontname, letter_spacing, font_type)

      Dim i As Integer = 0
      Dim loc As Long = 0

      iBlockSize = oBin.ReadWord

      blockEnd = off2 + iBlockSize
      ' There are 94 slots, indexed 0 to 93.
      Dim charoffset(93) As Long
      Dim locv As Long
      i = 0

      'Get character offset locations
      Do
        locv = oBin.ReadWord
        ' 65535 marks an undefined character, which is then never read.
        If locv <> 65535 Then
          charoffset(i) = locv

          newAnsiFont.Characters(i).Defined = True
          newFont.Chars(i).Offset = locv
        End If
        i += 1
      Loop While i <= 93


      Dim outoff As Long = oBin.CurrentPosition

      i = 0
      Do 'Loop through each character
        If newAnsiFont.Characters(i).Defined = True Then 'Only if character is defined
          ' Character offsets are relative to lFontOff, so the base must already point at the
          ' current font's block.
          oBin.SetPosition(lFontOff + charoffset(i))
          Dim cWidth, cHeight As Byte

          cWidth = oBin.ReadByte

          ' Characters are capped at 30 by 12, and a zero height is stored as 1.
          If cWidth > 30 Then cWidth = 30

          cHeight = oBin.ReadByte
          If cHeight > 12 Then cHeight = 12

          If cHeight = 0 Then cHeight = 1

          loc = charoffset(i)

          newAnsiFont.Characters(i).MaxWidth = cWidth
          newAnsiFont.Characters(i).MaxHeight = cHeight
          newFont.Chars(i).MaxHeight = cHeight
          newFont.Chars(i).ActualHeight = cHeight
          newFont.Chars(i).MaxWidth = cWidth
          newFont.Chars(i).ResizeData()

          newAnsiFont.Characters(i).CharData = New ArrayList(cHeight)
          newAnsiFont.LetterSpacing = letter_spacing
          For row As Integer = 0 To cHeight - 1
            Dim tData(cWidth - 1) As ScreenChar
            newAnsiFont.Characters(i).CharData.Add(tData)
            For w As Integer = 0 To cWidth - 1
              newAnsiFont.Characters(i).CharData(row)(w) = New ScreenChar
            Next
          Next



          Dim bInput As Byte = 0
          Dim bGlyph As Byte = 0
          Dim bRawChar As Byte = 0
          Dim yVal As Byte = 1
          Dim bFinished As Boolean = False
          Dim bBackColor As Byte = 0
          Dim bForeColor As Byte = 7
          Dim attributes1 As Byte = 0

          Dim x As Byte = 1

          While bFinished = False
            bInput = oBin.ReadByte

            ' Byte 13 starts a new row. If the data has more rows than the header height, the
            ' character grows by one row each time.
            While bInput = 13
              yVal += 1
              If yVal > newAnsiFont.Characters(i).MaxHeight Then
                newAnsiFont.Characters(i).CharData.Capacity += 1
                newAnsiFont.Characters(i).MaxHeight += 1

                newFont.Chars(i).ActualHeight += 1
                newFont.Chars(i).ResizeData()

                cHeight += 1

                Dim tData(cWidth - 1) As ScreenChar

                newAnsiFont.Characters(i).CharData.Add(tData)
                For w As Integer = 0 To cWidth - 1
                  newAnsiFont.Characters(i).CharData(cHeight - 1)(w) = New ScreenChar
                Next
              End If
              x = 1
              bInput = oBin.ReadByte
            End While

            ' A zero byte ends the character data.
            If bInput = 0 Then
              bFinished = True
            End If

            If bFinished = False Then

              bGlyph = bInput

              ' Only type 2 stores an attribute byte after each character. The high nibble is the
              ' background and the low nibble is the foreground. For example, &H1E gives back 1
              ' and fore 14.
              If font_type = TDFFont.eFontType.Color Then
                attributes1 = oBin.ReadByte
                bBackColor = Math.Floor(attributes1 / 16)
                bForeColor = attributes1 Mod 16
              End If
              ' TDFFont keeps the raw byte, while AnsiFont gets the mapped glyph.
              bRawChar = bGlyph

              If font_type = TDFFont.eFontType.Outline Then
                If bGlyph >= 64 And bGlyph <= 79 Then
                  ' Type 0 maps bytes 64 to 79 through the selected outline style.
                  bGlyph = oOutMaps(oSettings.DefaultOutlineStyle)(bGlyph - 64)
                End If
              End If

              ' An &H26 in the last column is drawn as a space.
              If bGlyph = &H26 Then
                If x = cWidth Then
                  bGlyph = &H20
                End If
              End If


              ' Cells outside the character's width or height are dropped, not stored.
              If x <= 30 And yVal <= 12 Then
                If yVal <= cHeight Then
                  If x <= cWidth Then
                    newFont.Chars(i).CharData(x - 1, yVal - 1).BackColor = bBackColor
                    newFont.Chars(i).CharData(x - 1, yVal - 1).ForeColor = bForeColor
                    newFont.Chars(i).CharData(x - 1, yVal - 1).Character = bRawChar

                    newAnsiFont.Characters(i).CharData(yVal - 1)(x - 1) = New ScreenChar(bGlyph, bForeColor, bBackColor, False, False)
                  End If
                End If
              End If

              x += 1
            End If
          End While
        End If
        i += 1
      Loop While i <= 93


      tdffonts.Add(newFont)

      ' This jumps past the whole character block, so the next read sees the four-byte marker
      ' between fonts.
      oBin.SetPosition(outoff + iBlockSize)
      Return newAnsiFont
    Catch ex As Exception
      Return Nothing
    End Try

  End Function

End Class
