''' <summary>
''' Turns raw bytes into a grid of ScreenChar rows held in Screen, for plain text (FileTypeASC) and
''' for text carrying 0x16 0x01 colour codes (FileTypeAVT), then copies that grid onto an ICanvas.
''' In both classes, Load puts a leading byte before the data and hands it to a private parser. The
''' parser resets the attributes, preallocates 130 rows and walks the bytes with a cursor (XPos,
''' Ypos), writing through SetChar, which wraps lines and calls ChkYPos to grow Screen. It also
''' reads an embedded SAUCE record and trims unused rows at the end. toAnsiCanvas does nothing until
''' a Load has built Screen.
''' </summary>
Public Class FileTypeASC
    Implements IFileFormat
    Sub New()
        maxX = 80
    End Sub

    ''' <summary>
    ''' w becomes the row width for every line that CreateNewLine builds, and the bound that SetChar
    ''' wraps at.
    ''' </summary>
    Sub New(ByVal w As Integer)
        maxX = w
    End Sub

    ''' <summary>
    ''' Each item is one ScreenChar array of maxX cells, indexed as Screen(Ypos)(XPos).
    ''' </summary>
    Public Property Screen As ArrayList = Nothing Implements IFileFormat.Screen
    Public iLoop As Integer = 0
    Public MinX As Integer = 0
    Public MinY As Integer = 0
    Public Property maxX As Integer = 80 Implements IFileFormat.maxX
    ''' <summary>
    ''' Cells are stored with ForeColor + Bold as their foreground, so Bold 8 turns colours 0-7 into
    ''' 8-15.
    ''' </summary>
    Public ForeColor As Byte = 7
    Public BackColor As Byte = 0
    Public LineWrap As Boolean = True
    Public Blink As Boolean = False
    Public Bold As Byte = 0
    Public Reversed As Boolean = False

    ''' <summary>
    ''' SetChar adjusts Yoffset when rows are appended or the cursor backs up above it; the parser
    ''' itself never reads it.
    ''' </summary>
    Public Yoffset As Integer = 0
    ''' <summary>
    ''' The parser resets these to MinX and MinY, so the initial value of 1 only matters for SetChar
    ''' calls made before any Load.
    ''' </summary>
    Public XPos As Integer = 1
    Public Ypos As Integer = 1

    Public Property oSauce As New SauceMeta Implements IFileFormat.oSauce
    Public Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce
    Public Property FileName As String = "" Implements IFileFormat.FileName

    ''' <summary>
    ''' Returns Nothing and leaves Screen untouched when the path does not exist.
    ''' </summary>
    Public Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = sFile
        Dim aFile() As Byte
        If IO.File.Exists(sFile) Then
            aFile = Bin.BinFunctions.ReadBinaryFile(sFile)
            ' The parser treats index 1 as the first file byte, for the BOM tests as well as the
            ' main loop, which starts at iLoop = 1.
            Return LoadASC(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, aFile))
        End If
        Return Nothing
    End Function

    Public Function Load(aFile() As Byte, Optional canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = "New.ASC"
        Return LoadASC(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, aFile))
    End Function

    ''' <summary>
    ''' Returns the SAUCE record found in the data, or Nothing. Me.oSauce and bHasSauce are updated
    ''' as a side effect.
    ''' </summary>
    Private Function LoadASC(ByVal aAnsi() As Byte) As SauceMeta
        If aAnsi.Length >= 6 Then
            Dim enc As Text.Encoding = Text.Encoding.GetEncoding(437)
            Dim strT As String = ""
            Dim utfEnc As Text.Encoding = Nothing
            Dim intOffset As Integer = 0

            '// https://en.wikipedia.org/wiki/Byte_order_mark
            If aAnsi(1) = &H2B AndAlso aAnsi(2) = &H2F AndAlso aAnsi(3) = &H76 AndAlso aAnsi(4) = &H38 AndAlso aAnsi(5) = &H2D Then
                '// UTF-7
                utfEnc = New Text.UTF7Encoding
                ' The five-byte UTF-7 signature occupies indexes 1-5, so the text starts at index
                ' 6.
                intOffset = 6
            ElseIf (aAnsi(1) = &H0 AndAlso aAnsi(2) = &H0 AndAlso aAnsi(3) = &HFE AndAlso aAnsi(4) = &HFF) Then
                '// UTF-32BE
                utfEnc = New Text.UTF32Encoding(True, True)
                intOffset = 5
            ElseIf (aAnsi(1) = &HFF AndAlso aAnsi(2) = &HFE AndAlso aAnsi(3) = &H0 AndAlso aAnsi(4) = &H0) Then
                '// UTF-32LE
                utfEnc = New Text.UTF32Encoding
                ' This test must come before the two-byte FF FE test, because a UTF-32LE mark
                ' begins with the UTF-16LE one. Swapping the order would decode UTF-32LE text as
                ' UTF-16.
                intOffset = 5
            ElseIf (aAnsi(1) = &HEF AndAlso aAnsi(2) = &HBB AndAlso aAnsi(3) = &HBF) Then
                '// UTF-8
                utfEnc = New Text.UTF8Encoding
                intOffset = 4
            ElseIf (aAnsi(1) = &HFF AndAlso aAnsi(2) = &HFE) Then
                '// UTF-16LE
                utfEnc = New Text.UnicodeEncoding
                intOffset = 3
            ElseIf (aAnsi(1) = &HFE AndAlso aAnsi(2) = &HFF) Then
                '// UTF-16BE
                utfEnc = New Text.UnicodeEncoding(True, True)
                intOffset = 3
            End If
            If utfEnc IsNot Nothing Then
                '// Strip BOM
                Dim aTmp(aAnsi.Length - (intOffset + 1)) As Byte
                Array.ConstrainedCopy(aAnsi, intOffset, aTmp, 0, aAnsi.Length - intOffset)
                strT = utfEnc.GetString(aTmp)
                ' The decoded text is re-encoded to code page 437 and shifted again, so the byte
                ' loop below sees one byte per character, exactly as for files without a mark.
                aAnsi = Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, enc.GetBytes(strT))
                strT = strT.Replace(vbCrLf, vbLf)
                Dim aStr = Split(strT, vbLf)
                ' The width grows to the longest line, with 80 as the minimum. It has to be set
                ' before Screen is built below, so that CreateNewLine makes rows of the new width.
                Dim iMaxX As Integer = 80
                Dim iMaxY As Integer = aStr.Length
                Dim iX, iY As Integer
                For iY = 0 To aStr.Length - 1
                    If aStr(iY).Length > iMaxX Then iMaxX = aStr(iY).Length
                Next
                aStr = Nothing
                maxX = iMaxX
            End If
        End If

        ' Starts with 130 blank rows. The trim after the loop removes the rows the cursor never
        ' reached.
        Screen = New ArrayList(130)
        For i As Integer = 1 To 130
            Screen.Add(CreateNewLine)
        Next

        Dim c As Integer
        Dim intAV As Integer
        Dim mystate As Integer = 0
        Dim strTemp As String = ""
        Dim oSauce As SauceMeta = Nothing
        With Me
            ' The attributes and SAUCE state are reset so that a second Load on the same instance
            ' does not inherit the previous file's colours or record.
            ForeColor = 7
            BackColor = 0
            LineWrap = True
            Blink = False
            Bold = 0
            Reversed = False
            LinesUsed = 0
            .bHasSauce = False
            Me.oSauce = New SauceMeta
            ' Pending window messages are pumped here and on every byte, which keeps the UI
            ' responsive while large files are parsed.
            If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
            XPos = MinX
            Ypos = MinY
            ' UBound > 0 means at least one file byte follows the leading byte. Otherwise only the
            ' empty grid is produced.
            If aAnsi IsNot Nothing AndAlso UBound(aAnsi) > 0 Then
                iLoop = 1
                While iLoop <= UBound(aAnsi)
                    Dim bValid As Boolean = True
                    c = aAnsi(iLoop)
                    Select Case c
                        ' A SAUCE record is recognised either after an EOF byte (26) or starting
                        ' directly at an "S" (83). iBase shifts the five-byte "SAUCE" comparison
                        ' so that it starts at iLoop + 1 or at iLoop itself.
                        Case 26, 83
                            'Only add small c if c = 83
                            Dim iBase As Integer = IIf(c = 83, 1, 0)
                            ' A full 128-byte record must fit from its start to the end of the
                            ' array; otherwise the bytes are drawn as ordinary characters.
                            If UBound(aAnsi) >= iLoop + 128 - iBase Then
                                strTemp = ""
                                For intAV = 1 - iBase To 5 - iBase
                                    strTemp += Chr(aAnsi(iLoop + intAV))
                                Next
                                If strTemp = "SAUCE" Then
                                    bValid = False
                                    oSauce = New SauceMeta
                                    ' Moves iLoop onto the "S" of the record: one byte forward
                                    ' after a 26, no move after an 83.
                                    iLoop += 1 - iBase
                                    'iloop points is on position 0 of sauce module!!
                                    iLoop = oSauce.GetFromByteArray(aAnsi, iLoop)
                                    Me.oSauce = oSauce
                                    .bHasSauce = True
                                End If
                            End If
                    End Select
                    If bValid Then
                        ' CR and LF both start a new row at MinX, and ChkYPos appends a row if
                        ' needed.
                        If c = 13 Or c = 10 Then        'CR, LF
                            .Ypos += 1
                            .ChkYPos()
                            .XPos = .MinX
                            ' A CR followed by LF counts as a single line break, not two.
                            If c = 13 AndAlso UBound(aAnsi) >= iLoop + 1 AndAlso aAnsi(iLoop + 1) = 10 Then
                                '// If CrLf, skip LF
                                iLoop += 1
                            End If
                            bValid = False
                        ElseIf c = 0 Then
                            ' Null bytes are drawn as blanks.
                            c = Asc(" ")
                        ElseIf c = 9 Then   'Expand Tabs
                            ' Pads to the next multiple of 8. At XPos 3, 5 spaces are written,
                            ' leaving XPos at 8; at XPos 8, a full 8 are written.
                            Dim iOff As Integer = 8 - ((.XPos) Mod 8)
                            For iTab As Integer = 1 To iOff
                                .SetChar(" ")
                            Next
                            bValid = False
                        End If
                    End If
                    If bValid Then
                        .SetChar(Chr(c))
                    End If
                    iLoop += 1
                    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                End While
            End If
            'remove extra empty lines.
            If .Ypos < Screen.Capacity - 1 Then
                ' Keeps rows 0 to Ypos. For example, with Ypos 9 and 130 rows, RemoveRange(10,
                ' 120) leaves 10 rows.
                .Screen.RemoveRange(.Ypos + 1, .Screen.Capacity - 1 - .Ypos)
                .Screen.Capacity = .Ypos + 1
            End If
        End With

        ' This is the local record, which stays Nothing when no SAUCE was found, while Me.oSauce
        ' then holds a fresh empty SauceMeta.
        Return oSauce
    End Function

    Public Function CreateNewLine() As ScreenChar()
        ' Each row gets maxX default cells. Changing maxX later does not resize rows already in
        ' Screen.
        Dim oBuf(maxX - 1) As ScreenChar
        For i As Integer = 0 To maxX - 1
            oBuf(i) = New ScreenChar
        Next
        Return oBuf
    End Function

    ''' <summary>
    ''' Writes one cell at the cursor and moves the cursor. It returns False only when a backward
    ''' move hits MinY/MinX, and True otherwise.
    ''' </summary>
    Public Function SetChar(ByVal sChar As String) As Boolean
        Dim bGoRight As Boolean = True
        Dim bInsert As Boolean = True
        ' Out-of-range columns are not written, but the cursor still moves below.
        If XPos >= MinX And XPos < maxX Then
            ' "-1" writes a blank in the current attributes, "-2" advances without writing, and
            ' "-3" moves the cursor back without writing.
            If sChar = "-1" Or sChar = "-2" Or sChar = "-3" Then
                Select Case sChar
                    Case "-1"
                        Screen.Item(Ypos).Item(XPos) = New ScreenChar(32, CByte(ForeColor + Bold), BackColor, Blink, Reversed)
                    Case "-2"
                    Case "-3"
                        bGoRight = False
                End Select
            Else
                ' Other strings longer than one character write nothing, yet still advance the
                ' cursor.
                If sChar.Length = 1 Then
                    Screen.Item(Ypos).Item(XPos) = New ScreenChar(Asc(sChar), ForeColor + Bold, BackColor, Blink, Reversed)
                End If
            End If
        End If

        If bGoRight Then
            XPos += 1
            ' Reaching maxX wraps to column 0 of the next row, not to MinX.
            If XPos > maxX - 1 Then
                Ypos += 1
                XPos = 0
            End If
            ' The row under the cursor does not exist yet. Beyond 25 rows, Yoffset is shifted by
            ' Ypos - Count before ChkYPos appends it.
            If Ypos + 1 > Screen.Count Then
                If Screen.Count > 25 Then
                    Yoffset += Ypos - Screen.Count
                End If
                ChkYPos()
            End If
            Return bInsert
        Else
            ' Backing up from MinX moves to the last column of the previous row.
            XPos -= 1
            If XPos < MinX Then
                Ypos -= 1
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    ' At MinY/MinX the cursor stays put and False is returned.
                    bInsert = False
                Else
                    XPos = maxX - 1
                End If
            End If
            If Ypos < Yoffset Then
                Yoffset = Ypos
            End If
            Return bInsert
        End If
    End Function

    ''' <summary>
    ''' Appends rows until index Ypos exists. With Count 130 and Ypos 131, iExtra is 2, adding rows
    ''' 130 and 131.
    ''' </summary>
    Public Sub ChkYPos()

        If Ypos > Screen.Count - 1 Then
            Dim iExtra As Integer = (Ypos + 1) - Screen.Count
            Screen.Capacity += iExtra
            For i As Integer = 1 To iExtra
                Screen.Add(CreateNewLine)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces the canvas grid with fresh rows and copies each cell into them through Clone,
    ''' instead of passing Screen's arrays over.
    ''' </summary>
    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        If Screen Is Nothing Then Exit Sub
        ' The canvas stays locked while its rows are rebuilt and redrawn. Layout is suspended so
        ' the redraw happens once, at the end.
        SyncLock scr
            scr.SuspendControlLayout()
            scr.oScreen.Clear()
            scr.oScreen.Capacity = Screen.Count
            scr.AnsiHeight = Screen.Count
            scr.FileName = FileName
            For iY As Integer = 0 To Screen.Count - 1
                scr.oScreen.Add(CreateNewLine)
                For iX As Integer = 0 To maxX - 1
                    CType(scr.oScreen(iY)(iX), ScreenChar).Clone(CType(Screen(iY)(iX), ScreenChar))
                Next
            Next
            scr.RedrawImage()
            scr.ResumeControlLayout()
        End SyncLock
    End Sub

    ''' <summary>
    ''' FileTypeASC only resets this to 0 when loading and never raises it.
    ''' </summary>
    Public LinesUsed As Integer = -1
End Class

''' <summary>
''' Shares FileTypeASC's cursor, grid, SAUCE and trim handling, but decodes 0x16 sequences through a
''' state machine. It skips BOM detection and tab expansion, and CR does not move the cursor.
''' </summary>
Public Class FileTypeAVT
    Implements IFileFormat

    Sub New()
        maxX = 80
    End Sub

    Sub New(ByVal w As Integer)
        maxX = w
    End Sub

    Public Property Screen As ArrayList = Nothing Implements IFileFormat.Screen
    Public iLoop As Integer = 0
    Public MinX As Integer = 0
    Public MinY As Integer = 0
    Public Property maxX As Integer = 80 Implements IFileFormat.maxX
    Public ForeColor As Byte = 7
    Public BackColor As Byte = 0
    Public LineWrap As Boolean = True
    Public Blink As Boolean = False
    Public Bold As Byte = 0
    Public Reversed As Boolean = False

    Public Yoffset As Integer = 0
    Public XPos As Integer = 1
    Public Ypos As Integer = 1
    Public Property oSauce As New SauceMeta Implements IFileFormat.oSauce
    Public Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce
    Public Property FileName As String = "" Implements IFileFormat.FileName

    Public Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = sFile
        Dim aFile() As Byte
        If IO.File.Exists(sFile) Then
            aFile = Bin.BinFunctions.ReadBinaryFile(sFile)
            Return LoadAVT(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, aFile))
        End If
        Return Nothing
    End Function

    Public Function Load(aFile() As Byte, Optional canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = "New.AVT"
        Return LoadAVT(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, aFile))
    End Function

    ''' <summary>
    ''' The state machine runs as follows: state 0 draws bytes, 22 enters state 1, and then 1 enters
    ''' state 2, where the next byte sets the colours.
    ''' </summary>
    Private Function LoadAVT(ByVal aAnsi() As Byte) As SauceMeta
        'supported:
        '   &H16&H1&Chr(0-255)
        Screen = New ArrayList(130)
        For i As Integer = 1 To 130
            Screen.Add(CreateNewLine)
        Next
        Dim c As Integer
        Dim intAV As Integer
        Dim mystate As Integer = 0
        Dim strTemp As String = ""
        Dim oSauce As SauceMeta = Nothing
        With Me
            ForeColor = 7
            BackColor = 0
            LineWrap = True
            Blink = False
            Bold = 0
            Reversed = False
            LinesUsed = 0
            .bHasSauce = False
            Me.oSauce = New SauceMeta
            If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
            XPos = MinX
            Ypos = MinY
            If aAnsi IsNot Nothing AndAlso UBound(aAnsi) > 0 Then
                iLoop = 1
                While (iLoop <= UBound(aAnsi))
                    Dim bValid As Boolean = True
                    c = aAnsi(iLoop)
                    Select Case mystate
                        Case 0
                            ' Byte 22 is swallowed and only arms the decoder.
                            If c = 22 Then
                                mystate = 1
                                bValid = False
                            End If
                            Select Case c
                                Case 26, 83
                                    'Only add small c if c = 83
                                    Dim iBase As Integer = IIf(c = 83, 1, 0)
                                    If UBound(aAnsi) >= iLoop + 128 - iBase Then
                                        strTemp = ""
                                        For intAV = 1 - iBase To 5 - iBase
                                            strTemp += Chr(aAnsi(iLoop + intAV))
                                        Next
                                        If strTemp = "SAUCE" Then
                                            bValid = False
                                            oSauce = New SauceMeta
                                            iLoop += 1 - iBase
                                            'iloop points is on position 0 of sauce module!!
                                            iLoop = oSauce.GetFromByteArray(aAnsi, iLoop)
                                            Me.oSauce = oSauce
                                            .bHasSauce = True
                                        End If
                                    End If
                            End Select
                        Case 1
                            If c = 1 Then
                                mystate = 2
                                bValid = False
                            Else
                                ' When 22 is not followed by 1, an "@" is drawn and the current
                                ' byte is then handled as normal text in state 0.
                                If Not .SetChar("@") Then
                                    ' Pushing iLoop past the end stops the parse.
                                    iLoop = UBound(aAnsi) + 1
                                Else
                                    bValid = True
                                    mystate = 0
                                End If
                            End If
                        Case 2
                            ' The byte is split into two hex digits: high nibble for background,
                            ' low for foreground. For example, 0x1E gives background 1 and
                            ' foreground 14, stored as Bold 8 plus ForeColor 6; 0x07 gives
                            ' background 0 and foreground 7.
                            Dim ForeHex = Right("0" & Hex(c).ToString(), 2)
                            Dim strCModifier As String = Right(ForeHex, 1)
                            Dim strBModifier As String = Left(ForeHex, 1)
                            .BackColor = HexToDec(strBModifier)
                            .ForeColor = HexToDec(strCModifier)
                            If .ForeColor > 7 Then
                                .Bold = 8
                                .ForeColor -= 8
                            Else
                                .Bold = 0
                            End If
                            mystate = 0
                            bValid = False
                    End Select
                    ' Only bytes that finish in state 0 and were not consumed as codes or SAUCE
                    ' reach the grid.
                    If bValid And mystate = 0 Then
                        ' LF alone starts a new row. The preceding CR, and any byte 26 not
                        ' followed by SAUCE, are ignored.
                        If c = 10 Then  'LF
                            .Ypos += 1
                            If .Ypos > Screen.Count - 1 Then
                                .ChkYPos()      'Only add new ones if new YPOS is below total screen lines
                            End If
                            .XPos = .MinX
                            ' LinesUsed records the deepest row reached by a line feed.
                            If .Ypos > .LinesUsed Then .LinesUsed = .Ypos
                        ElseIf c = 13 Or c = 26 Then        'CR, EOF
                        Else
                            ' A False from SetChar ends the parse.
                            If Not .SetChar(Chr(c)) Then
                                iLoop = UBound(aAnsi) + 1
                            End If
                        End If
                    End If
                    iLoop += 1
                    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                End While
            End If
            'remove extra empty lines.
            If .Ypos < Screen.Capacity - 1 Then
                ' Trims the rows beyond the cursor, as in FileTypeASC.
                .Screen.RemoveRange(.Ypos + 1, .Screen.Capacity - 1 - .Ypos)
                .Screen.Capacity = .Ypos + 1
            End If
        End With

        Return oSauce
    End Function

    Public Function CreateNewLine() As ScreenChar()
        Dim oBuf(maxX - 1) As ScreenChar
        For i As Integer = 0 To maxX - 1
            ' Blank cells carry the attributes current at the moment the row is created, so rows
            ' grown mid-file take the active colours. The last cell of each row also gets
            ' Update(255).
            oBuf(i) = New ScreenChar(32, CByte(ForeColor + Bold), BackColor, Blink, Reversed)
            If i = maxX - 1 Then
                oBuf(i).Update(255)
            End If
        Next
        Return oBuf
    End Function

    ''' <summary>
    ''' Same cursor and wrap rules as FileTypeASC.SetChar.
    ''' </summary>
    Public Function SetChar(ByVal sChar As String) As Boolean
        Dim bGoRight As Boolean = True
        Dim bInsert As Boolean = True
        If XPos >= MinX And XPos < maxX Then
            If sChar = "-1" Or sChar = "-2" Or sChar = "-3" Then
                Select Case sChar
                    Case "-1"
                        Screen.Item(Ypos)(XPos) = New ScreenChar(32, CByte(ForeColor + Bold), BackColor, Blink, Reversed)
                    Case "-2"
                    Case "-3"
                        bGoRight = False
                End Select
            Else
                If sChar.Length = 1 Then
                    Screen.Item(Ypos)(XPos) = New ScreenChar(Asc(sChar), ForeColor + Bold, BackColor, Blink, Reversed)
                End If
            End If
        End If

        If bGoRight Then
            XPos += 1
            If XPos > maxX - 1 Then
                Ypos += 1
                XPos = 0
            End If
            If Ypos + 1 > Screen.Count Then
                If Screen.Count > 25 Then
                    Yoffset += Ypos - Screen.Count
                End If
                ChkYPos()
            End If
            Return bInsert
        Else
            XPos -= 1
            If XPos < MinX Then
                Ypos -= 1
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    bInsert = False
                Else
                    XPos = maxX - 1
                End If
            End If
            If Ypos < Yoffset Then
                Yoffset = Ypos
            End If
            Return bInsert
        End If
    End Function

    Public Sub ChkYPos()

        ' Grows Screen so that index Ypos exists, using the AVT-style blank rows.
        If Ypos > Screen.Count - 1 Then
            Dim iExtra As Integer = (Ypos + 1) - Screen.Count
            Screen.Capacity += iExtra
            For i As Integer = 1 To iExtra
                Screen.Add(CreateNewLine)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the digits right to left, weighting each by a power of 16. For example, "1E" gives 14
    ''' + 1*16 = 30. Any non-hex digit makes the result 0.
    ''' </summary>
    Public Function HexToDec(ByVal strHex As String) As Long
        Dim lngHex As Long = 0
        Dim lngTem As Long = 0
        For i As Integer = strHex.Length To 1 Step -1
            lngTem = InStr("0123456789ABCDEF", UCase(Mid(strHex, i, 1))) - 1

            If lngTem >= 0 Then
                lngHex += lngTem * (16 ^ (strHex.Length - i))
            Else
                lngHex = 0
                ' Setting i to 0 ends the loop after the reset.
                i = 0
            End If
        Next
        Return lngHex
    End Function

    ''' <summary>
    ''' Copies the grid onto the canvas cell by cell under its lock, as FileTypeASC.toAnsiCanvas
    ''' does.
    ''' </summary>
    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        If Screen Is Nothing Then Exit Sub
        SyncLock scr
            scr.SuspendControlLayout()
            scr.oScreen.Clear()
            scr.oScreen.Capacity = Screen.Count
            scr.AnsiHeight = Screen.Count
            scr.FileName = FileName
            For iY As Integer = 0 To Screen.Count - 1
                scr.oScreen.Add(CreateNewLine)
                For iX As Integer = 0 To maxX - 1
                    CType(scr.oScreen(iY)(iX), ScreenChar).Clone(CType(Screen(iY)(iX), ScreenChar))
                Next
            Next
            scr.RedrawImage()
            scr.ResumeControlLayout()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Raised on each line feed to the highest row reached.
    ''' </summary>
    Public LinesUsed As Integer = -1
End Class
