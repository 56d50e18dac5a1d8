' Reads a TheDraw fonts file and turns each font block into two parallel forms: an AnsiFont in an
' AnsiFonts collection and a TDFFont in a list. Processing checks the file header, then ReadFonts
' calls ReadFont for the current block. ReadFonts recurses while the next four bytes carry the
' font marker, so one call reads the whole file. The reader, the running font offset and the last
' block size are fields shared across these calls, and each block's character offsets are resolved
' against that offset. Name clashes are settled per font by DefaultExists or a dialog, and a
' summary of counts and names is reported through LoadFinished and an optional message box.
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Soap
Imports ANSI_Editor.Bin
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Namespace Fonts
Public Class TDFFontFile
    Public Event ReadError(ByVal errorCode As Integer, ByVal errorMsg As String)
    Public Event LoadFinished(ByVal numProc As Integer, ByVal numSkipped As Integer, ByVal numAutoRen As Integer, ByVal numOverw As Integer, ByVal numDupes As Integer, ByVal numAdded As Integer)
    ''' <summary>
    ''' Per-import tallies and matching name lists feed the summary built in ReadFonts; they are
    ''' cleared at the first font of an import, detected by numprocessed being 0.
    ''' </summary>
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
    ''' <summary>
    ''' Set when the user picks Abort in the name-clash dialog; it stops further fonts being read
    ''' and is cleared once the summary is reported.
    ''' </summary>
    Friend bImportAbort As Boolean = False
    Dim tdffonts As List(Of TDFFont) = Nothing
    Dim fonts As AnsiFonts = Nothing
    ''' <summary>
    ''' File position that character offsets in the current font block are relative to; ReadFonts
    ''' advances it past each block.
    ''' </summary>
    Dim lFontOff As Long = 0
    ''' <summary>
    ''' Size of the character data area of the block last read, set by ReadFont and used both to
    ''' skip to the next block and to advance lFontOff.
    ''' </summary>
    Dim iBlockSize As Integer = 0
    Dim oBin As BinFileReader
    Dim bInvalidFontFile As Boolean = True

    Public AFNTList As AnsiFonts = Nothing
    Public TDFList As List(Of TDFFont)

    ''' <summary>
    ''' Action taken when a font name already exists: d adds a duplicate, o overwrites, s skips, r
    ''' renames with a number, a asks with a dialog.
    ''' </summary>
    Public DefaultExists As String = "r"
    Public ShowErrorMessages As Boolean = True
    Public ShoWDialogMessages As Boolean = True
    Public Property FontFileName As String = ""
    Public DefaultFontIndex As Byte = 0
    Public Sub New(Optional sFile As String = "")
        _FontFileName = sFile
    End Sub

    ''' <summary>
    ''' Case-insensitive match against the fonts read so far in this import; returns the first
    ''' matching index or -1. fonts is created by Processing, so this relies on a load having
    ''' started.
    ''' </summary>
    Public Function FontExists(sFontName As String) As Integer
        Dim iIndex As Integer = -1
        If fonts.Count > 0 Then
            For i As Integer = 0 To fonts.Count - 1
                If fonts(i).Name.ToLower = sFontName.ToLower Then
                    iIndex = i
                    Exit For
                End If
            Next i
        End If
        Return iIndex
    End Function
    ''' <summary>
    ''' Loads the file and stores the AnsiFonts result in AFNTList and the TDFFont list in TDFList.
    ''' </summary>
    Public Sub Initialize(Optional sFile As String = "")
        If sFile = "" Then sFile = _FontFileName
        AFNTList = ImportTDF(sFile)
        TDFList = tdffonts
    End Sub
    ''' <summary>
    ''' Same load as ImportTDF; only the returned collection differs.
    ''' </summary>
    Public Function LoadTDF(Optional sFile As String = "") As List(Of TDFFont)
        If sFile = "" Then sFile = _FontFileName
        Processing(sFile)
        TDFList = tdffonts
        AFNTList = fonts
        Return tdffonts
    End Function
    Public Function ImportTDF(Optional sFile As String = "") As AnsiFonts
        If sFile = "" Then sFile = _FontFileName
        Processing(sFile)
        TDFList = tdffonts
        AFNTList = fonts
        Return fonts
    End Function
    ''' <summary>
    ''' Both collections are rebuilt on every call, so clash handling only compares fonts within the
    ''' one file being read. An unreadable file raises ReadError with code 1, and a file without the
    ''' expected header raises code 2.
    ''' </summary>
    Private Sub Processing(sFile As String)
        bInvalidFontFile = True
        fonts = New AnsiFonts
        tdffonts = New List(Of TDFFont)
        Dim sOpenFileName As String
        oBin = New BinFileReader(sFile)
        If Not oBin.ReadFile(-1) Then
            RaiseEvent ReadError(1, "Unable to Read File '" & sFile & "'")
            If ShowErrorMessages Then MsgBox("Unable to Read File '" & sFile & "'", MsgBoxStyle.OkOnly, "IO Exception")
        Else
            ' Start reading the header and do some magic to verify if the file is what We are looking for
            lFontOff = 233
            iBlockSize = 0
            ' The header is accepted only when the leading byte, the 18-character identifier and
            ' the five following bytes all match; the last four of those bytes are the same marker
            ' checked before each later font block.
            If oBin.ReadByte = 19 Then
                sOpenFileName = BinFunctions.ByteArrayToString(oBin.ReadBytes(18))
                If sOpenFileName = "TheDraw FONTS file" Then
                    If BinFunctions.ConvertByteArrayToHex(oBin.ReadBytes(5), "") = "1A55AA00FF" Then   ' Check for 26,85,170,0,255
                        bInvalidFontFile = False
                        ReadFonts()
                        ' Restored so a later Processing call starts from the first block's
                        ' offset.
                        lFontOff = 233
                        iBlockSize = 0
                    End If
                End If
            End If
            If bInvalidFontFile Then
                RaiseEvent ReadError(2, sFile & " is not a TheDraw Fonts File.")
                If ShowErrorMessages Then MsgBox(sFile & " is not a TheDraw Fonts File.", MsgBoxStyle.OkOnly, "Invalid Source File Format")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads one font and settles its name clash, then recurses for the next font while the marker
    ''' follows, so call depth equals the number of fonts. The summary runs only in the innermost
    ''' call, which clears bLoadFinished so the outer frames skip it as they return.
    ''' </summary>
    Public Sub ReadFonts()
        Dim afnt As AnsiFont = ReadFont()
        Dim fontindex As Integer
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
        fontindex = FontExists(afnt.Name)
        Dim sExistFlag As String = DefaultExists
        ' With dialogs turned off the ask option cannot be shown, so it becomes rename.
        If Not ShoWDialogMessages And sExistFlag = "a" Then sExistFlag = "r"
        numprocessed += 1
        If fontindex <> -1 Then
            Select Case sExistFlag
                Case "d", "s", "o", "r"
                    sExistFlag = sExistFlag
                Case "a" ' Ask how to procced
                    ' Yes maps to overwrite and No to skip; Ignore, Retry and Abort map to
                    ' duplicate, rename and abort.
                    Dim sresult As DialogResult = New NorviVio.ModalMessage("A Font with the title '" & afnt.Name & "' already exists in the collection." & vbNewLine & "What would you like to do now?", "Font Exists", NorviVio.ModalMessage.eButtonPanel.YesNo, NorviVio.ModalMessage.eIcon.Question).ShowDialog
                    Select Case sresult
                        Case Windows.Forms.DialogResult.Yes ' overwrite
                            sExistFlag = "o"
                        Case Windows.Forms.DialogResult.No 'skip
                            sExistFlag = "s"
                        Case Windows.Forms.DialogResult.Ignore ' duplicate
                            sExistFlag = "d"
                        Case Windows.Forms.DialogResult.Retry 'rename
                            sExistFlag = "r"
                        Case Windows.Forms.DialogResult.Abort ' Hit Abort
                            bImportAbort = True
                    End Select
            End Select
            If Not bImportAbort Then
                Select Case sExistFlag
                    Case "d" ' duplicate
                        sImportDupes &= " - " & afnt.Name & vbNewLine
                        fonts.Add(afnt)
                        numdupes += 1
                    Case "o" 'overwrite
                        sImportOver &= " - " & afnt.Name & vbNewLine
                        ' Replaces the existing font in place, so the collection count does not
                        ' change.
                        fonts(fontindex) = afnt
                        numover += 1
                    Case "s" 'skip
                        sImportSkipped &= " - " & afnt.Name & vbNewLine
                        numskipped += 1
                    Case "r" 'rename
                        'get a valid name
                        Dim sTmp As String = afnt.Name
                        ' Names longer than 12 are cut to 11 characters before a number is
                        ' appended, so a 13-character name becomes 11 characters plus the digit 2,
                        ' giving 12.
                        If sTmp.Length > 12 Then
                            sTmp = Left(sTmp, 11)
                        End If
                        Dim sStart As Integer = 2
                        Dim sAdd As String = sTmp & sStart.ToString
                        Dim v As Boolean = False
                        Dim m As Boolean = False
                        ' Counts the suffix up from 2 until the name is free. When the counter's
                        ' text starts with 1 and ends with 0 (10, 100, 110 and so on) and base
                        ' plus digits exceed 12, the base loses its last character: an
                        ' 11-character base reaching 10 gives 11 + 2 = 13, so the base drops to
                        ' 10. If the base runs out, m marks the font to be skipped.
                        While Not v
                            Dim x As Integer = FontExists(sAdd)
                            If x = -1 Then
                                v = True
                            Else
                                'count up the last numeric string
                                sStart += 1
                                If Left(sStart.ToString, 1) = "1" And Right(sStart.ToString, 1) = "0" Then
                                    If sTmp.Length + sStart.ToString.Length > 12 Then
                                        sTmp = Left(sTmp, sTmp.Length - 1)
                                        If sTmp.Length = 0 Then
                                            v = True
                                            m = True
                                        End If
                                    End If
                                End If
                                sAdd = sTmp & sStart.ToString
                            End If
                        End While
                        If Not m Then
                            Me.sImportRenamed &= " - " & afnt.Name & " -> " & sAdd & vbNewLine
                            afnt.Name = sAdd
                            fonts.Add(afnt)
                            numrenamed += 1
                        Else
                            sImportSkipped &= " - " & afnt.Name & vbNewLine
                            numskipped += 1
                        End If
                End Select
            End If
        Else
            'new one
            fonts.Add(afnt)
            sImportAdded &= " - " & afnt.Name & vbNewLine
            numadded += 1
        End If
        If Not bImportAbort Then
            If Not oBin.EOF Then
                Dim btmp() As Byte = oBin.ReadBytes(4)
                ' Same marker as the tail of the header. When it is found, the offset base moves
                ' on by iBlockSize + 213, e.g. 233 + 1000 + 213 = 1446 for a 1000-byte data area.
                If BinFunctions.ConvertByteArrayToHex(btmp, "") = "55AA00FF" Then ' Check for next font
                    lFontOff += iBlockSize + 212 + 1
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
        ' Builds the summary from the tallies in a fixed order. The event's arguments follow its
        ' declaration: processed, skipped, renamed, overwritten, duplicates, added.
        If bLoadFinished Then
            If bImportAbort Then
                loadmessage = "Font Import Aborted (" & numprocessed & ")!" & vbNewLine & vbNewLine
            Else
                loadmessage = "Font Import Finished (" & numprocessed & ")!" & vbNewLine & vbNewLine
            End If
            If numskipped > 0 Then
                loadmessage &= "Skipped Fonts (" & numskipped & ")" & vbNewLine & sImportSkipped
            End If
            If numrenamed > 0 Then
                loadmessage &= "Auto-Renamed (" & numrenamed & ")" & vbNewLine & sImportRenamed
            End If
            If numover > 0 Then
                loadmessage &= "Overwritten (" & numover & ")" & vbNewLine & sImportOver
            End If
            If numdupes > 0 Then
                loadmessage &= "Duplicates (" & numdupes & ")" & vbNewLine & sImportDupes
            End If
            If numadded > 0 Then
                loadmessage &= "Fresh Added (" & numadded & ")" & vbNewLine & sImportAdded
            End If
            RaiseEvent LoadFinished(numprocessed, numskipped, numrenamed, numover, numdupes, numadded)
            bLoadFinished = False
            bImportAbort = False
            ' Resetting numprocessed lets the next import clear the tallies at its first font.
            numprocessed = 0
            If ShoWDialogMessages Then MsgBox(loadmessage, MsgBoxStyle.OkOnly, "Fonts Loaded")
            loadmessage = ""
        End If
    End Sub
    ''' <summary>
    ''' Reads one font block starting just after its 4-byte marker: name, type, spacing, data-area
    ''' size, a table of 94 character offsets, then the data for each defined character. It fills an
    ''' AnsiFont to return and a TDFFont added to tdffonts, and leaves the reader just past the data
    ''' area.
    ''' </summary>
    Public Function ReadFont() As AnsiFont
        Dim c As Byte
        Dim lStartFontBlock As Long
        Dim lEndFontBlock As Long
        Dim lEndCharBlock As Long
        Dim ll As Long
        Dim sln As Byte
        Dim sht As Byte
        Dim tp As Byte
        Dim lCharOffsetArray() As Long
        Dim i As Integer
        Dim x As Integer
        Dim biFinished As Boolean
        Dim scBuffer() As ScreenChar
        Dim lastchar As Integer
        Dim bCharData As Byte
        Dim bAttrData As Byte
        Dim bColorData As Byte
        Dim bFG As Byte
        Dim bBG As Byte
        Dim ln As Integer
        Dim wd As Integer
        Dim tline As Byte
        Dim l As Byte
        Dim fonttype As Byte
        Dim charwidth As Byte
        Dim afnt As AnsiFont

        lStartFontBlock = oBin.CurrentPosition - 4
        lEndFontBlock = lStartFontBlock + 212
        lEndCharBlock = lEndFontBlock + 1
        lastchar = 0
        c = oBin.ReadByte
        ' The name is a length byte followed by that many ASCII bytes.
        Dim stmp As String = BinFunctions.ConvertByteArrayToString(oBin.ReadBytes(c), "ascii")
        ' Skips the rest of a 12-byte name field plus four more bytes; a 7-character name gives 12
        ' - 7 + 4 = 9.
        x = 12 - c + 4
        oBin.Seek(x)
        fonttype = oBin.ReadByte
        ' The stored spacing is one more than the value used; a byte of 0 or 1 both give 0.
        charwidth = CByte(BinFunctions.Larger(oBin.ReadByte - 1, 0))      ' fontspacing/chwidth
        Dim eType As eAnsiFontTypes = eAnsiFontTypes.AnsiFont
        ' Type 2 is treated as an ANSI font with colours, and any other type as ASCII.
        If fonttype <> 2 Then
            eType = eAnsiFontTypes.AsciiFont
        End If
        afnt = New AnsiFont(stmp, "", eType)
        Dim ts As New TDFFont(stmp, charwidth, fonttype)
        x = 0
        ll = 0
        iBlockSize = oBin.ReadWord
        lEndCharBlock = lEndCharBlock + iBlockSize
        ReDim lCharOffsetArray(93)
        x = 0
        ' Reads 94 word offsets, one per character slot 0 to 93. 65535 marks a slot with no glyph,
        ' which stays undefined with a zero offset.
        Do
            ll = oBin.ReadWord
            If ll <> 65535 Then
                lCharOffsetArray(x) = ll
                afnt.Characters(x).Defined = True
                ts.Chars(x).Offset = ll
            End If
            x += 1
        Loop Until x > 93
        ' Start the loop to get the char data
        ll = oBin.CurrentPosition
        i = 0
        Do
            If afnt.Characters(i).Defined Then
                ' Offsets are relative to lFontOff, not to the table.
                oBin.SetPosition(lFontOff + lCharOffsetArray(i))  ' SEEK Start of the char data
                sln = oBin.ReadByte
                ' Width is capped at 30 and height kept between 1 and 12, which bounds the grid
                ' allocated below.
                If sln > 30 Then sln = 30
                sht = oBin.ReadByte
                If sht > 12 Then sht = 12
                If sht = 0 Then sht = 1
                lCharOffsetArray(i) = lCharOffsetArray(i)
                afnt.Characters(i).MaxWidth = sln
                afnt.Characters(i).MaxHeight = sht
                ts.Chars(i).MaxHeight = sht
                ts.Chars(i).ActualHeight = sht
                ts.Chars(i).MaxWidth = sln
                ts.Chars(i).ResizeData()

                afnt.Characters(i).CharData = New ArrayList(sht)
                afnt.LetterSpacing = charwidth
                ' [ Character Data Block ] - start reading the char data
                For ln = 0 To sht - 1
                    ReDim scBuffer(sln - 1)
                    afnt.Characters(i).CharData.Add(scBuffer)
                    For wd = 0 To sln - 1
                        afnt.Characters(i).CharData(ln)(wd) = New ScreenChar
                    Next wd
                Next ln
                bCharData = 0 : bAttrData = 0
                tp = 0 : bColorData = 0
                tline = 1
                ' For non-ANSI types no colour byte is read, so every cell keeps foreground 7 on
                ' background 0.
                biFinished = False : bFG = 7
                bBG = 0 : l = 1

                ' The data is a byte stream: 13 starts a new row and resets the column, 0 ends the
                ' character, and any other byte is a glyph followed by a colour byte for type 2.
                ' tline and l are the 1-based row and column.
                While Not biFinished
                    bCharData = oBin.ReadByte
                    While bCharData = 13
                        tline += 1
                        ' A row past the current height grows both glyph forms by one row, so sht
                        ' can exceed 12. Such rows are created, but the write check below leaves
                        ' cells from row 13 on empty.
                        If tline > afnt.Characters(i).MaxHeight Then
                            afnt.Characters(i).CharData.Capacity += 1
                            afnt.Characters(i).MaxHeight += 1
                            ts.Chars(i).ActualHeight += 1
                            ts.Chars(i).ResizeData()
                            sht += 1
                            ReDim scBuffer(sln - 1)
                            afnt.Characters(i).CharData.Add(scBuffer)
                            For wd = 0 To sln - 1
                                afnt.Characters(i).CharData(sht - 1)(wd) = New ScreenChar()
                            Next wd
                        End If
                        l = 1
                        bCharData = oBin.ReadByte
                    End While
                    If bCharData = 0 Then biFinished = True
                    If Not biFinished Then
                        bAttrData = bCharData
                        If fonttype = 2 Then   ' ignore attribute bytes if font is not ANSI (2)
                            bColorData = oBin.ReadByte
                            ' The high nibble is the background and the low nibble the foreground:
                            ' 0x1E gives background 1 and foreground 14.
                            bBG = Math.Floor(bColorData / 16)
                            bFG = bColorData Mod 16
                        End If
                        ' Font Outlining stuff?
                        tp = bAttrData
                        If fonttype = 0 Then
                            ' For type 0, bytes 64 to 79 become index 0 to 15 of the outline map
                            ' chosen by the default outline style setting.
                            If (bAttrData >= 64 And bAttrData <= 79) Then
                                bAttrData = oOutMaps(oSettings.DefaultOutlineStyle)(bAttrData - 64)
                            End If
                        End If
                        ' A &H26 byte in the glyph's last column is stored as a space.
                        If bAttrData = &H26 AndAlso l = sln Then
                            bAttrData = 32
                        End If
                        ' Bytes outside the grid are still consumed but not stored, so the stream
                        ' stays in step.
                        If l <= 30 And tline <= 12 And tline <= sht And l <= sln Then
                            ts.Chars(i).CharData(l - 1, tline - 1).BackColor = bBG
                            ts.Chars(i).CharData(l - 1, tline - 1).ForeColor = bFG
                            ts.Chars(i).CharData(l - 1, tline - 1).Character = tp
                            afnt.Characters(i).CharData(tline - 1)(l - 1) = New ScreenChar(bAttrData, bFG, bBG, False, False)
                        End If
                        l += 1
                    End If
                End While
            End If
            i += 1
        Loop Until i > 93
        tdffonts.Add(ts)
        ' Moves past the character data so ReadFonts reads the next marker from here.
        oBin.SetPosition(ll + iBlockSize)
        Return afnt
    End Function
End Class
End Namespace
