' Converts the canvas's grid of ScreenChar cells (oScreen) into export byte streams: text with @X
' color codes, plain ASCII, an HTML page, UTF-16 or UTF-8 text, and ANSI escape text. Each
' exporter saves the paint timer state and pauses it, saves UnsavedChanges, reads rows through a
' synchronized wrapper of oScreen, and calls Application.DoEvents while Win32 reports pending
' input. At the end it restores UnsavedChanges and resumes the timer only if it was running on
' entry. The @X, ASCII and ANSI outputs append the bytes of oSauce, when it exists, after setting
' its file size and dimensions. NumSpaces supports toANS by measuring runs of blank cells that a
' cursor-forward code can replace.
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Math
Imports ANSI_Editor.Fonts

Partial Public Class AnsiCanvas
    Inherits ImageBox

    Public Function toPCB() As Byte()

        Dim bRet() As Byte
        Dim Back As Integer
        Dim oldPauseFlag As Boolean


        ' The saved state decides at the end whether the timer is resumed, so an export started
        ' while the timer was already paused leaves it paused.
        oldPauseFlag = oPaintSettings.PauseTimer
        If oPaintSettings.PauseTimer = False Then oPaintSettings.PauseTimer = True

        Dim Fore As Integer
        Dim tLast As Long
        Dim ndx As Long
        Dim lastChar As Long
        Dim ColsComplete As Long

        Dim oTmpScreen As ArrayList

        ' The flag is cleared during the export and restored before returning, so exporting never
        ' changes whether the canvas counts as modified.
        Dim UnsavedFlag As Boolean = UnsavedChanges
        UnsavedChanges = False
        ColsComplete = ColumnsUsed(True)
        tLast = LinesUsed(False)
        ' The worst case is a 4-byte color code plus the character for each cell, CR LF plus a
        ' 4-byte reset for each row, and the 4-byte opening code. For 80 columns by 25 lines that
        ' is 25*80*5 + 25*6 + 4 = 10154, with one spare slot because ReDim takes an upper index.
        ' The array is trimmed at the end.
        ReDim bRet(tLast * ColsComplete * 5 + (tLast * 6) + 4)

        ndx = 0
        Fore = 7
        Back = 0
        ' lastChar tracks the index of the last non-blank byte written in the row; the
        ' trailing-space rewind below uses it.
        lastChar = 3

        bRet(ndx) = Asc("@")
        bRet(ndx + 1) = Asc("X")
        bRet(ndx + 2) = Asc(Hex(Back).ToString())
        bRet(ndx + 3) = Asc(Hex(Fore).ToString.ToUpper)

        ndx += 4

        oTmpScreen = ArrayList.Synchronized(oScreen)

        For y As Integer = 0 To tLast - 1
            For x As Integer = 0 To ColsComplete - 1
                ' Space, EndMarker and HardSpace all count as blank here.
                If oTmpScreen(y)(x).DosChar <> 32 And oTmpScreen(y)(x).DosChar <> FntMgr.EndMarker And oTmpScreen(y)(x).DosChar <> FntMgr.HardSpace Then lastChar = ndx
                ' When the final column holds a space, writing rewinds to just past the last
                ' non-blank byte, which drops the trailing spaces and any color codes emitted for
                ' them. For example, a row of A, B and then spaces keeps only A and B. An
                ' all-blank row rewinds to just after the previous row's reset code.
                If x = ColsComplete - 1 And oTmpScreen(y)(x).DosChar = 32 Then
                    ndx = (lastChar) + 1
                    Exit For
                End If
                If oTmpScreen(y)(x).DosChar = FntMgr.EndMarker Then
                    Exit For
                End If
                ' A HardSpace, byte 13 or EndMarker cell ends the row without the trailing-space
                ' rewind, so any spaces written before it stay in the output.
                If Not CBool(oTmpScreen(y)(x).DosChar <> FntMgr.HardSpace And oTmpScreen(y)(x).DosChar <> 13 And oTmpScreen(y)(x).DosChar <> FntMgr.EndMarker) Then
                    Exit For
                End If


                ' A code is emitted only on a change, so a run of same-colored cells costs a
                ' single @X code.
                If oTmpScreen(y)(x).ForeColor <> Fore Or oTmpScreen(y)(x).BackColor <> Back Then
                    Fore = oTmpScreen(y)(x).ForeColor
                    Back = oTmpScreen(y)(x).BackColor

                    bRet(ndx) = Asc("@")
                    bRet(ndx + 1) = Asc("X")
                    bRet(ndx + 2) = Asc(Hex(Back).ToString())
                    bRet(ndx + 3) = Asc(Hex(Fore).ToString.ToUpper)

                    ndx += 4
                End If

                If oTmpScreen(y)(x).DosChar <> 32 Then lastChar = ndx
                bRet(ndx) = oTmpScreen(y)(x).DosChar
                ndx += 1
            Next
            ' The row ends with CR LF and a reset to 7 on 0, and the next row's cells are compared
            ' against that reset.
            bRet(ndx) = 13
            bRet(ndx + 1) = 10
            ndx += 2

            Fore = 7
            Back = 0
            bRet(ndx) = Asc("@")
            bRet(ndx + 1) = Asc("X")
            bRet(ndx + 2) = Asc(Hex(Back).ToString())
            bRet(ndx + 3) = Asc(Hex(Fore).ToString.ToUpper)
            ndx += 4

            ' lastChar now points at the reset code's last byte, so an all-blank next row rewinds
            ' to exactly here.
            lastChar = ndx - 1

            If Win32Imports.GetInputState() Then Application.DoEvents()

        Next

        ' Trims the buffer to the bytes actually written before the record length is taken from
        ' it.
        ReDim Preserve bRet(ndx - 1)

        ' The record gets the text length as FileSize and the columns and lines as tInfo1 and
        ' tInfo2, and its bytes go after the text.
        If Not oSauce Is Nothing Then
            oSauce.FileSize = bRet.Length
            oSauce.tInfo1 = ColsComplete
            oSauce.tInfo2 = tLast
            bRet = Bin.BinFunctions.MergeByteArrays(bRet, oSauce.toByteArray)
        End If

        UnsavedChanges = UnsavedFlag
        If oldPauseFlag = False Then oPaintSettings.PauseTimer = False

        Return bRet
    End Function

    ''' <summary>
    ''' Writes each used cell's byte with no color data and ends every row with CR LF. lastchar is
    ''' the index of the last byte written and starts at -1, so the first write lands at 0. ndx
    ''' trails it as the index just before the latest non-space character.
    ''' </summary>
    Public Function toASC() As Byte()
        Dim oldPauseFlag As Boolean = oPaintSettings.PauseTimer
        If oPaintSettings.PauseTimer = False Then oPaintSettings.PauseTimer = True

        Dim bRet() As Byte
        Dim lastchar As Integer = -1
        Dim ColsComplete As Long
        Dim LnsComplete As Long
        Dim ndx As Long

        Dim UnsavedFlag As Boolean = UnsavedChanges
        UnsavedChanges = False

        ColsComplete = ColumnsUsed(True)
        LnsComplete = LinesUsed(False)
        ndx = -1
        ' (Cols + 2) * Lines covers every cell plus CR LF per row, with one spare slot, and the
        ' array is trimmed after the loop.
        ReDim bRet(((ColsComplete + 2) * LnsComplete))
        Dim oTmpScreen As ArrayList = ArrayList.Synchronized(oScreen)

        For y As Integer = 0 To LnsComplete - 1
            For x As Integer = 0 To ColsComplete - 1
                If oTmpScreen(y)(x).DosChar <> 32 Then
                    ndx = lastchar
                End If
                ' A space in the final column rewinds lastchar to the row's last non-space
                ' character, which drops the trailing spaces. An all-space row keeps one space,
                ' because ndx then sits on the previous LF, or at -1 for the first row.
                If x = ColsComplete - 1 And oTmpScreen(y)(x).DosChar = 32 Then
                    lastchar = ndx + 1
                    Exit For
                End If
                ' A HardSpace or EndMarker cell ends the row at once and keeps whatever was
                ' written before it.
                If Not CBool(oTmpScreen(y)(x).DosChar <> FntMgr.HardSpace And oTmpScreen(y)(x).DosChar <> FntMgr.EndMarker) Then Exit For

                ' Writing starts at index 0.
                lastchar += 1
                bRet(lastchar) = CByte(oTmpScreen(y)(x).DosChar)

            Next
            lastchar += 1
            bRet(lastchar) = 13
            lastchar += 1
            bRet(lastchar) = 10
            ' ndx marks this row's LF and is the base for the next row's rewind.
            ndx = lastchar

            If Win32Imports.GetInputState() Then Application.DoEvents()
        Next

        ReDim Preserve bRet(lastchar)

        ' The record is handled as in toPCB, with LnsComplete as the line count.
        If Not oSauce Is Nothing Then
            oSauce.FileSize = bRet.Length
            oSauce.tInfo1 = ColsComplete
            oSauce.tInfo2 = LnsComplete
            bRet = Bin.BinFunctions.MergeByteArrays(bRet, oSauce.toByteArray)
        End If

        UnsavedChanges = UnsavedFlag
        If oldPauseFlag = False Then
            oPaintSettings.PauseTimer = False
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Builds an HTML page whose PRE block wraps each run of same-class cells in one SPAN, with the
    ''' classes naming the foreground, the background and blinking. The text is encoded as ASCII, so
    ''' glyphs above 127 are written as HTML entities. No record from oSauce is added.
    ''' </summary>
    Public Function toHTML() As Byte()

        Dim oldPauseFlag As Boolean = oPaintSettings.PauseTimer
        If oPaintSettings.PauseTimer = False Then oPaintSettings.PauseTimer = True

        Dim Back As Integer
        Dim tLast As Long
        Dim ndx As Long

        Dim oTmpScreen As ArrayList
        Dim LastClass As String
        Dim Charstr As String
        Dim CssWidth As Integer

        Dim UnsavedFlag As Boolean = UnsavedChanges

        UnsavedChanges = False


        Back = 0

        tLast = ColumnsUsed(True)

        ' One line past the last used line is included while the canvas is taller than that, so 20
        ' used lines on a 25-line canvas export 21 rows.
        ndx = LinesUsed(False)
        If ndx < Me.AnsiHeight Then
            ndx += 1
        End If

        Dim AnsiHTML As String
        Dim ScrnChar As ScreenChar
        Dim Header As String
        Dim ClassString As String
        Dim BgColor As Byte

        ' The pixel width of the used columns fills the %WIDTH% placeholder and the DIV style; 80
        ' columns of an 8-pixel-wide font give 640.
        CssWidth = tLast * FntMgr.CurrFont.Width

        sCSS = My.Resources.ansicss & vbNewLine
        sCSS = sCSS.Replace("%FONTHEIGHT%", FntMgr.CurrFont.Height).Replace("%WIDTH%", CssWidth)
        LastClass = ""

        oTmpScreen = ArrayList.Synchronized(oScreen)
        Header = ""
        Header &= "<!DOCTYPE html>" & vbNewLine & _
            "<html>" & vbNewLine & _
            "<head>" & vbNewLine & _
            sCSS & _
            "</head>" & vbNewLine & _
            "<body>" & vbNewLine & _
            "<DIV class=" & Chr(34) & "ANSICSS" & Chr(34) & " style=" & Chr(34) & "width:" & _
            CssWidth.ToString() & "px;" & Chr(34) & "><PRE>"


        AnsiHTML = ""
        For y As Integer = 0 To ndx - 1
            ' Every AnsiWidth column is written, not just the used ones, so each row keeps the
            ' full canvas width.
            For x As Integer = 0 To AnsiWidth - 1
                ClassString = ""
                Charstr = ""

                ScrnChar = oTmpScreen(y)(x)

                BgColor = CByte(ScrnChar.BackColor)

                ' The classes are hex digits: foreground 14 gives CE and background 1 gives B1.
                ClassString = "C" & Hex(ScrnChar.ForeColor).ToString.ToUpper

                ' With iCE colors, blinking becomes a bright background, so a blinking background
                ' 4 gives class BC instead of an extra BL class.
                If oPaintSettings.UseIceColors = True Then
                    If ScrnChar.Blink = True Then
                        BgColor = CByte(BgColor + 8)
                    End If
                    ClassString = ClassString & " B" & Hex(BgColor).ToString.ToUpper
                Else
                    ClassString = ClassString & " B" & Hex(BgColor).ToString.ToUpper
                    If ScrnChar.Blink = True Then ClassString = ClassString & " BL"
                End If

                ' A SPAN opens only when the class string changes, and the previous one is closed
                ' first unless this is the row's first cell.
                If LastClass <> ClassString Then
                    If LastClass <> "" Then AnsiHTML &= "</SPAN>"
                    AnsiHTML &= "<SPAN CLASS=" & Chr(34) & ClassString & Chr(34) & ">"
                    LastClass = ClassString
                End If

                ' Codes above 127 use the named entity from aCP437HTML when one exists,
                ' otherwise a numeric entity from aCP437. Codes up to 32 become &nbsp; so
                ' control codes and spaces keep their width.
                If ScrnChar.DosChar > 127 Then
                    If aCP437HTML(ScrnChar.DosChar - 128) <> "" Then
                        Charstr = aCP437HTML(ScrnChar.DosChar - 128)
                    Else
                        Charstr = "&#" & aCP437(ScrnChar.DosChar).ToString & ";"
                    End If
                ElseIf ScrnChar.DosChar <= 32 Then
                    Charstr = "&nbsp;"
                Else
                    Charstr = Chr(ScrnChar.DosChar).ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
                End If

                AnsiHTML = AnsiHTML & Charstr
            Next
            ' Each row closes its open SPAN and clears LastClass, so the next line always starts a
            ' fresh SPAN.
            AnsiHTML = AnsiHTML & "</SPAN>" & vbNewLine
            LastClass = ""
        Next

        AnsiHTML = Header & AnsiHTML & "</PRE></DIV>" & vbNewLine & _
            "</body>" & vbNewLine & _
            "</html>" & vbNewLine

        UnsavedChanges = UnsavedFlag

        Dim eEnc As New ASCIIEncoding
        If oldPauseFlag = False Then
            oPaintSettings.PauseTimer = False
        End If
        Return eEnc.GetBytes(AnsiHTML)
    End Function

    ''' <summary>
    ''' Collects the used text with the same row rules as toASC, then maps each byte through aCP437
    ''' to a Unicode character. The string is encoded as UTF-16 by default or as UTF-8, with
    ''' UTF16Hdr or UTF8Hdr placed in front, and no record from oSauce is appended.
    ''' </summary>
    Public Function toUni(Optional bUni16 As Boolean = True) As Byte()

        Dim oldPauseFlag As Boolean = oPaintSettings.PauseTimer
        If oPaintSettings.PauseTimer = False Then oPaintSettings.PauseTimer = True


        Dim bRet() As Byte
        ' Unlike toASC, writing starts at index 1 and leaves index 0 as zero; the conversion loop
        ' skips zero bytes, so that slot never reaches the output.
        Dim lastchar As Integer = 0
        Dim ColsComplete As Long
        Dim LnsComplete As Long
        Dim ndx As Long

        Dim UnsavedFlag As Boolean = UnsavedChanges
        UnsavedChanges = False

        ColsComplete = ColumnsUsed(True)
        LnsComplete = LinesUsed(False)
        ndx = 0
        ReDim bRet(((ColsComplete + 2) * LnsComplete))
        Dim oTmpScreen As ArrayList = ArrayList.Synchronized(oScreen)

        For y As Integer = 0 To LnsComplete - 1
            For x As Integer = 0 To ColsComplete - 1
                If oTmpScreen(y)(x).DosChar <> 32 Then
                    ndx = lastchar
                End If
                ' The trailing-space rewind works the same way as in toASC.
                If x = ColsComplete - 1 And oTmpScreen(y)(x).DosChar = 32 Then
                    lastchar = ndx + 1
                    Exit For
                End If
                If Not CBool(oTmpScreen(y)(x).DosChar <> FntMgr.HardSpace And oTmpScreen(y)(x).DosChar <> FntMgr.EndMarker) Then Exit For

                lastchar += 1
                bRet(lastchar) = CByte(oTmpScreen(y)(x).DosChar)

            Next
            lastchar += 1
            bRet(lastchar) = 13
            lastchar += 1
            bRet(lastchar) = 10
            ndx = lastchar

            If Win32Imports.GetInputState() Then Application.DoEvents()
        Next

        ReDim Preserve bRet(lastchar)

        Dim UniText As String = ""

        ' Zero bytes are skipped, which removes the unused first slot and any cell whose byte is
        ' 0.
        For z As Integer = 0 To bRet.Length - 1
            If bRet(z) <> 0 Then UniText = UniText & ChrW(aCP437(bRet(z)))
            If Win32Imports.GetInputState() Then Application.DoEvents()
        Next
        UnsavedChanges = UnsavedFlag
        If oldPauseFlag = False Then
            oPaintSettings.PauseTimer = False
        End If
        If bUni16 = True Then
            Dim eEnc As New UnicodeEncoding
            Return Bin.BinFunctions.MergeByteArrays(UTF16Hdr, eEnc.GetBytes(UniText))
        Else
            Dim eEnc As New UTF8Encoding
            Return Bin.BinFunctions.MergeByteArrays(UTF8Hdr, eEnc.GetBytes(UniText))
        End If

    End Function

    ''' <summary>
    ''' Writes ANSI escape text for a fixed width of 79 columns: an opening sequence chosen by opt,
    ''' then for each row the cells up to the index LastChar settles on. Each cell is rendered by
    ''' ScreenChar.toANSI relative to the cell written before it. Long blank runs become
    ''' cursor-forward codes, and a forced line break is written when a row's byte count reaches 79.
    ''' </summary>
    Public Function toANS(Optional opt As eANSIOption = eANSIOption.None) As Byte()
        Dim oldPauseFlag As Boolean = oPaintSettings.PauseTimer
        If oPaintSettings.PauseTimer = False Then oPaintSettings.PauseTimer = True

        Dim ColsComplete As Long
        Dim LnsComplete As Long
        Dim ChrsInRow As Integer
        Dim Lns As Integer
        Dim ndx As Integer
        Dim PrevFore As Integer
        Dim PrevBack As Integer
        Dim PrevHS As Integer

        Dim bFound As Boolean
        Dim HardSpace As Byte
        Dim EndMarker As Byte
        Dim bRet(-1) As Byte
        Dim bTmp As New List(Of Byte)
        Dim Spaces As Integer
        Dim RowNdx As Integer
        Dim iTmp As Integer

        Dim UnsavedFlag As Boolean = UnsavedChanges
        UnsavedChanges = False

        ' The width is fixed at 79 instead of coming from ColumnsUsed, and the same value is
        ' stored in the record's tInfo1.
        ColsComplete = 79
        LnsComplete = LinesUsed(True)

        'Start from the default colors
        PrevFore = 7
        PrevBack = 0
        Lns = 0
        ChrsInRow = 0
        bFound = False
        ndx = 0
        RowNdx = 0
        PrevHS = 0
        EndMarker = FntMgr.EndMarker
        HardSpace = FntMgr.HardSpace
        ' None moves the cursor 255 columns left to reach column 1, Clear sets a black background
        ' and clears the screen, and Home places the cursor at row 1, column 1.
        Select Case opt
            Case eANSIOption.None
                bTmp.AddRange(Bin.BinFunctions.StringToByteArray(ESC & "[255D"))
            Case eANSIOption.Clear
                bTmp.AddRange(Bin.BinFunctions.StringToByteArray(ESC & "[40m" & ESC & "[2J"))
            Case eANSIOption.Home
                bTmp.AddRange(Bin.BinFunctions.StringToByteArray(ESC & "[1;1H"))
        End Select

        If ColsComplete > 0 And LnsComplete > 0 Then
            Dim tmpScreen As ArrayList = ArrayList.Synchronized(oScreen)
            Dim FirstScreenChar As ScreenChar = New ScreenChar
            Dim LastScreenChar As ScreenChar = New ScreenChar

            For RowNdx = 0 To LnsComplete - 1
                PrevHS = 0
                iTmp = ColsComplete - 1
                ' iTmp starts at index 78 and the cell loop runs to its value after this call; -1
                ' skips the cells, so only the row ending is written.
                FirstScreenChar = LastChar(CType(tmpScreen(RowNdx), ScreenChar()), iTmp, HardSpace, 32, 0)
                If iTmp <> -1 Then
                    For ndx = 0 To iTmp
                        Dim scrnChar As ScreenChar = Nothing
                        SyncLock tmpScreen
                            scrnChar = tmpScreen(RowNdx)(ndx)
                        End SyncLock

                        ' A blank on black takes the previous cell's foreground, so toANSI emits
                        ' no color change just for it.
                        If (scrnChar.DosChar = 32 Or scrnChar.DosChar = HardSpace) And scrnChar.BackColor = 0 Then
                            scrnChar.Update(LastScreenChar.ForeColor, CByte(0))
                        End If


                        'Just make the char 32 or you
                        'may get different results then expected.
                        If scrnChar.DosChar = HardSpace Then scrnChar.Update(CByte(32))

                        Dim t As String = scrnChar.toANSI(LastScreenChar)

                        ' A blank run is considered only while PrevHS is below 74, which leaves
                        ' room in the row for at least five more bytes.
                        If t = " " And scrnChar.BackColor = 0 And Not (PrevHS + 5) >= ColsComplete Then
                            'Get the # of consecutive spaces.
                            'NOTE: First space is already taken into account
                            'and you need at least 5 in order to save bytes
                            'using cursor forward (ESC[#C)
                            Spaces = NumSpaces(CType(tmpScreen(RowNdx), ScreenChar()), ndx, iTmp, HardSpace, 32)
                            ' A run of five or more blanks becomes ESC[nC; for seven blanks, the
                            ' four bytes of ESC[7C replace seven. ndx moves to the run's last cell
                            ' so the loop's increment continues after it.
                            If Spaces > 4 Then
                                'Ajust the char string
                                t = ESC & "[" & Spaces & "C"
                                ndx += Spaces - 1
                            End If
                        End If

                        'When the output for this row reaches ColsComplete the console would
                        'wrap on its own, so move the cursor up 1 line, issue CR/LF to get to
                        'the beginning of the next line and move the cursor right to this column.
                        If (PrevHS + t.Length) >= ColsComplete Then
                            bTmp.AddRange(Bin.BinFunctions.StringToByteArray(ESC & "[A" & vbCr & vbLf & ESC & "[" & ndx.ToString & "C"))
                            ' The count restarts after the forced break; PrevHS counts emitted
                            ' bytes, escape codes included, so rows with many color codes break
                            ' before column 79.
                            PrevHS = 0
                        End If

                        'count the bytes written for this row
                        PrevHS += t.Length
                        bTmp.AddRange(Bin.BinFunctions.StringToByteArray(t))

                        'Remember this char so the next one only emits
                        'the attributes that change.
                        LastScreenChar.Clone(scrnChar)
                    Next
                End If

                ' For the Home option, the first 24 rows end with an absolute cursor move
                ' to the start of the next row instead of CR LF.
                If opt = eANSIOption.Home And RowNdx < 24 Then
                    ' After row 0 this writes ESC[2;1H; from row 24 on, and with any other option,
                    ' rows end with CR LF.
                    bTmp.AddRange(Bin.BinFunctions.StringToByteArray(ESC & "[" & (RowNdx + 2).ToString & ";1H"))
                Else
                    bTmp.AddRange(New Byte() {13, 10})
                End If

            Next

        End If

        bRet = bTmp.ToArray
        ' tInfo1 gets the fixed 79 and tInfo2 gets the line count from LinesUsed(True).
        If Not oSauce Is Nothing Then
            oSauce.FileSize = bRet.Length
            oSauce.tInfo1 = ColsComplete
            oSauce.tInfo2 = LnsComplete
            bRet = Bin.BinFunctions.MergeByteArrays(bRet, oSauce.toByteArray)
        End If

        UnsavedChanges = UnsavedFlag

        If oldPauseFlag = False Then
            oPaintSettings.PauseTimer = False
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Counts blanks from xOffset, which counts as 1, and examines cells xOffset+1 up to
    ''' ColsUsed-2. A plain space or a hard space counts only on black. With
    ''' xOffset 10 and ColsUsed 20 the result is at most 9.
    ''' </summary>
    Public Function NumSpaces(ByVal al() As ScreenChar, ByVal xOffset As Integer, ByVal ColsUsed As Integer, ByVal hs As Byte, Optional ByVal spc As Byte = 32) As Integer
        Dim c As Integer = 1
        Dim bFoundEOS As Boolean = False
        Dim cp As Integer = xOffset

        While Not (bFoundEOS)
            ' ColsUsed works as a bound two past the last cell examined. Because toANS passes the
            ' row's last written index, the final two cells of that row are never counted.
            If ColsUsed - 1 > cp + 1 Then
                cp += 1
                If (al(cp).DosChar = spc Or al(cp).DosChar = hs) And al(cp).BackColor = 0 Then
                    c += 1
                Else
                    bFoundEOS = True
                End If
            Else
                bFoundEOS = True
            End If
        End While
        Return c
    End Function
End Class
