''' <summary>
''' Parses WC2 bytes into a grid of ScreenChar rows in Screen, keeping a cursor (XPos, Ypos) and the
''' current colour attributes in public fields that the methods share. Both Load overloads put
''' NullByteArray in front of the bytes and pass them to LoadWC2. LoadWC2 is a three-state loop that
''' prints plain bytes through SetChar, applies ESC [ ... m colour sequences and detects an embedded
''' SAUCE record. SetChar moves the cursor, and ChkYPos grows Screen with CreateNewLine rows when
''' text runs past the bottom. Unused rows are trimmed after parsing, and toAnsiCanvas copies the
''' finished grid into an ICanvas.
''' </summary>
Public Class FileTypeWC2
    Implements IFileFormat

    ''' <summary>
    ''' ArrayList of ScreenChar() rows, each maxX cells wide, indexed as Screen(Ypos)(XPos); LoadWC2
    ''' replaces it on every load.
    ''' </summary>
    Public Property Screen As ArrayList = Nothing Implements IFileFormat.Screen
    ''' <summary>
    ''' Current index into the byte array during LoadWC2; SAUCE reading and escape scanning move it
    ''' directly, and setting it past the end stops the loop.
    ''' </summary>
    Public iLoop As Integer = 0
    ''' <summary>
    ''' Cursor origin: loading starts here, a line feed returns XPos to MinX, and backward moves in
    ''' SetChar stop at MinX/MinY.
    ''' </summary>
    Public MinX As Integer = 0
    Public MinY As Integer = 0
    Public Property maxX As Integer = 80 Implements IFileFormat.maxX
    Public ForeColor As Byte = 7
    Public BackColor As Byte = 0
    Public LineWrap As Boolean = True
    Public Blink As Boolean = False
    ''' <summary>
    ''' Either 0 or 8, and added to ForeColor whenever a cell is made, so bold turns colours 0-7
    ''' into 8-15.
    ''' </summary>
    Public Bold As Byte = 0
    Public Reversed As Boolean = False
    ''' <summary>
    ''' Grows by how far the cursor runs past the end of Screen once it holds more than 25 rows;
    ''' moving back above it in SetChar pulls it down to Ypos.
    ''' </summary>
    Public Yoffset As Integer = 0
    Public XPos As Integer = 1
    Public Ypos As Integer = 1

    Public Property oSauce As New SauceMeta Implements IFileFormat.oSauce
    Public Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce
    Public Property FileName As String = "" Implements IFileFormat.FileName

    Public LinesUsed As Integer = -1

    Public Sub New()
        maxX = 80
    End Sub

    Public Sub New(ByVal w As Integer)
        maxX = w
    End Sub

    Public Function Load(ByVal sFile As String, Optional ByVal canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = sFile
        Dim tmp() As Byte
        Dim oRet As SauceMeta = Nothing

        If IO.File.Exists(sFile) Then
            tmp = Bin.BinFunctions.ReadBinaryFile(sFile)
            ' LoadWC2 begins reading at index 1, so the file bytes are placed after NullByteArray
            ' in the merged array.
            oRet = LoadWC2(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, tmp))
        End If

        Return oRet
    End Function

    Public Function Load(ByVal aFile() As Byte, Optional ByVal canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = "New.WC2"
        Return LoadWC2(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, aFile))
    End Function

    Private Function LoadWC2(ByVal aAnsi() As Byte) As SauceMeta
        ' Preallocates 130 blank rows so Count equals Capacity; ChkYPos keeps them equal, and the
        ' trim after parsing relies on Capacity.
        Screen = New ArrayList(25 * 5 + 5)

        For Idx As Integer = 1 To 25 * 5 + 5
            Screen.Add(CreateNewLine)
        Next

        Dim oRet As SauceMeta = Nothing
        Dim i As Integer

        Dim Params() As String
        Dim ParamState As Integer = 0
        Dim Loc As Integer
        Dim bPrint As Boolean
        Dim bp As Boolean

        Dim Ch As Integer
        Dim tmp As String
        Dim sSauceID As String = ""

        ' Attributes and SAUCE state are reset so a reused instance does not carry colours or a
        ' record over from an earlier load.
        ForeColor = 7
        BackColor = 0
        LineWrap = True
        Blink = False
        Bold = 0
        Reversed = False
        LinesUsed = 0
        bHasSauce = False
        oSauce = New SauceMeta

        ' Lets pending window messages run during long loads; the same check runs again after
        ' every byte.
        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

        Me.XPos = MinX
        Me.Ypos = MinY

        If Not aAnsi Is Nothing Then
            If UBound(aAnsi) > 0 Then
                iLoop = 1

                While iLoop <= UBound(aAnsi)
                    bPrint = True
                    Ch = aAnsi(iLoop)

                    ' ParamState 0 is plain text, 1 means ESC was just seen, and 2 means ESC [ was
                    ' seen and parameters follow.
                    Select Case ParamState
                        Case 0
                            If Ch = 27 Then
                                ParamState = 1
                                bPrint = False
                            End If
                            ' A SAUCE record may follow a Ctrl-Z (26) or begin directly with 'S'
                            ' (0x53). For 26 the five bytes after it are compared, and for 'S' the
                            ' byte itself and the next four; in both cases 128 bytes from the
                            ' record start must remain. If the text is not SAUCE the byte falls
                            ' through to printing, where 26 is skipped.
                            If Ch = 26 Or Ch = &H53 Then
                                If UBound(aAnsi) >= iLoop + 128 - CInt(IIf(Ch = &H53, 1, 0)) Then
                                    sSauceID = ""
                                    For i = 1 - CInt(IIf(Ch = &H53, 1, 0)) To 5 - CInt(IIf(Ch = &H53, 1, 0))
                                        sSauceID += Chr(aAnsi(iLoop + i))
                                    Next
                                    If sSauceID = "SAUCE" Then
                                        bPrint = False
                                        oRet = New SauceMeta()
                                        ' Moves iLoop onto the 'S' so GetFromByteArray reads from
                                        ' the record start; the index it returns becomes the new
                                        ' position.
                                        iLoop += 1 - CInt(IIf(Ch = &H53, 1, 0))
                                        iLoop = oRet.GetFromByteArray(aAnsi, iLoop)
                                        oSauce = oRet
                                        bHasSauce = True
                                    End If
                                End If
                            End If

                        Case 1
                            If Ch = Asc("[") Then
                                ParamState = 2
                                bPrint = False
                            Else
                                ' ESC not followed by '[' is drawn as a literal character 27, and
                                ' with the state back at 0 and bPrint set, the current byte is
                                ' then printed normally; a False from SetChar ends the loop.
                                If SetChar(Chr(27)) = False Then
                                    iLoop = UBound(aAnsi) + 1
                                Else
                                    bPrint = True
                                    ParamState = 0
                                End If
                            End If

                        Case 2
                            Loc = UBound(aAnsi)
                            tmp = Chr(Ch)

                            ' Collects parameter bytes up to and including the final letter,
                            ' leaving iLoop on it. Another ESC abandons the sequence and restarts
                            ' in state 1, and running out of bytes ends the scan with what was
                            ' gathered. A letter directly after '[' skips the scan, so tmp is one
                            ' character and BuildParams yields no values.
                            If ((Ch >= Asc("0") And Ch <= Asc("9")) Or Ch = Asc(";") Or Ch = Asc("?")) Then
                                bp = False

                                While bp = False
                                    iLoop += 1
                                    If iLoop > Loc Then
                                        bp = True
                                    Else
                                        Ch = aAnsi(iLoop)
                                        tmp += Chr(Ch)
                                        If (Ch >= Asc("A") And Ch <= Asc("Z")) Or (Ch >= Asc("a") And Ch <= Asc("z") Or Ch = 27) Then
                                            bp = True
                                        End If
                                    End If

                                    If Ch = 27 Then
                                        ParamState = 1
                                        bPrint = False
                                    End If
                                End While
                            End If

                            If ParamState = 2 Then
                                Params = BuildParams(tmp)
                                Dim bpc As Integer = UBound(Params)

                                ' Only SGR with exactly three values is applied. For example,
                                ' ESC[1;31;40m gives Params {"0","1","31","40"} and bpc 3, which
                                ' sets Bold 8, ForeColor 4 and BackColor 0. Other commands and
                                ' other value counts are consumed without effect.
                                If Chr(Ch) = "m" And bpc = 3 Then
                                    Dim iBold As Integer = ChkNum(Params(1))
                                    Dim iFore As Integer = ChkNum(Params(2))
                                    Dim iBack As Integer = ChkNum(Params(3))
                                    ' 0;0;40 is handled as a full reset to grey on black with no
                                    ' blink, bold or reverse.
                                    If iBold = 0 And iFore = 0 And iBack = 40 Then
                                        ForeColor = 7
                                        BackColor = 0
                                        Blink = False
                                        Bold = 0
                                        Reversed = False
                                    Else
                                        If iBold = 1 Then Bold = 8 Else Bold = 0
                                        ' Maps the ANSI colour order to the PC palette order: 31
                                        ' red becomes 4, 34 blue becomes 1, 33 becomes 6 and 36
                                        ' becomes 3. Values outside 30-37 (and 40-47 below) leave
                                        ' the colour unchanged.
                                        Select Case iFore
                                            Case 30 : ForeColor = 0
                                            Case 31 : ForeColor = 4
                                            Case 32 : ForeColor = 2
                                            Case 33 : ForeColor = 6
                                            Case 34 : ForeColor = 1
                                            Case 35 : ForeColor = 5
                                            Case 36 : ForeColor = 3
                                            Case 37 : ForeColor = 7
                                        End Select
                                        Select Case iBack
                                            Case 40 : BackColor = 0
                                            Case 41 : BackColor = 4
                                            Case 42 : BackColor = 2
                                            Case 43 : BackColor = 6
                                            Case 44 : BackColor = 1
                                            Case 45 : BackColor = 5
                                            Case 46 : BackColor = 3
                                            Case 47 : BackColor = 7
                                        End Select
                                    End If
                                End If

                                bPrint = False
                                ParamState = 0
                            End If
                    End Select

                    If bPrint And ParamState = 0 Then
                        Select Case Ch
                            ' A line feed moves down one row and back to MinX, growing Screen when
                            ' the cursor passes its last row; CR and Ctrl-Z print nothing.
                            Case 10 : Ypos += 1
                                If Ypos > Screen.Count - 1 Then
                                    If Screen.Count > 25 Then Yoffset += Ypos - Screen.Count
                                    ChkYPos()
                                End If
                                XPos = MinX
                            Case 13, 26
                            Case Else
                                ' A False result from SetChar ends parsing by pushing iLoop past
                                ' the end.
                                If SetChar(Chr(Ch)) = False Then
                                    iLoop = UBound(aAnsi) + 1
                                End If
                        End Select
                    End If

                    iLoop += 1
                    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                End While
            End If
        End If

        ' Drops the unused preallocated rows below the cursor row. For example, Ypos 20 with 130
        ' rows removes 109 rows and leaves 21.
        If Ypos < Screen.Capacity - 1 Then
            Screen.RemoveRange(Ypos + 1, Screen.Capacity - 1 - Ypos)
            Screen.Capacity = Ypos + 1
        End If

        Return oRet
    End Function

    ''' <summary>
    ''' Splits an escape-sequence body into numeric fields. Element 0 is always a placeholder "0",
    ''' so values start at index 1 and UBound equals the field count. Each field is a run of digits
    ''' or '?', ended by the next other character, which is consumed. "1;31;40m" gives
    ''' {"0","1","31","40"}, "5;;7m" gives {"0","5","","7"}, and a one-character string gives only
    ''' the placeholder.
    ''' </summary>
    Public Function BuildParams(ByVal str As String) As String()
        Dim iPar As Integer = 0
        Dim i As Integer = 0
        Dim sCurPar As String = str
        Dim sCurRes As String = ""
        Dim bp As Boolean = False
        Dim params(0) As String
        params(0) = 0

        If sCurPar.Length > 1 Then
            While sCurPar.Length > 0
                i = 0
                sCurRes = ""
                bp = False
                While bp = False And i < sCurPar.Length
                    If (Asc(Mid(sCurPar, i + 1, 1)) >= 48 And Asc(Mid(sCurPar, i + 1, 1)) <= 57) Or Asc(Mid(sCurPar, i + 1, 1)) = 63 Then
                        sCurRes += Mid(sCurPar, i + 1, 1)
                        i += 1
                    Else
                        i += 1
                        bp = True
                    End If
                    If i >= Len(sCurPar) Then bp = True
                End While
                If i > 0 Then sCurPar = Right(sCurPar, sCurPar.Length - i)
                iPar += 1
                ReDim Preserve params(iPar)
                params(iPar) = sCurRes
            End While
        End If

        Return params
    End Function

    ''' <summary>
    ''' New rows take the current colours, so rows that ChkYPos adds during parsing inherit the
    ''' attributes in effect at that moment.
    ''' </summary>
    Public Function CreateNewLine() As ScreenChar()
        Dim tmpLine(maxX - 1) As ScreenChar
        For i As Integer = 0 To maxX - 1
            tmpLine(i) = New ScreenChar(32, ForeColor + Bold, BackColor, Blink, Reversed)

            If i = maxX - 1 Then tmpLine(i).Update(255)
        Next

        Return tmpLine
    End Function

    ''' <summary>
    ''' Draws one character at the cursor and advances the cursor. A write happens only when XPos is
    ''' within [MinX, maxX), but the cursor moves either way. "-1" blanks the cell, "-2" only
    ''' advances and "-3" steps back one cell; any other multi-character string only advances.
    ''' Returns False only when a backward step would go above MinY, and that clamps the cursor to
    ''' the origin.
    ''' </summary>
    Public Function SetChar(ByVal sChar As String) As Boolean
        Dim Advance As Boolean = True
        Dim Ret As Boolean = True
        Dim i As ScreenChar

        If (XPos >= MinX) And (XPos < maxX) Then
            Select Case sChar
                Case "-1", "-2", "-3"
                    Select Case sChar
                        Case "-1" : Me.Screen(Ypos)(XPos) = New ScreenChar(32, ForeColor + Bold, BackColor, Blink, Reversed)
                        Case "-2" : 'Nothing
                        Case "-3" : Advance = False
                    End Select
                Case Else
                    If sChar.Length = 1 Then
                        i = New ScreenChar(Asc(sChar), ForeColor + Bold, BackColor, Blink, Reversed)
                        Me.Screen(Ypos)(XPos) = i
                    Else
                    End If
            End Select
        End If

        If Advance Then
            XPos += 1
            ' Wrapping resets to column 0, not to MinX.
            If XPos > maxX - 1 Then
                Ypos += 1
                XPos = 0
            End If
            If Ypos + 1 > Screen.Count Then
                If Screen.Count > 25 Then Yoffset += Ypos - Screen.Count
                ChkYPos()
            End If
            Return Ret
        Else
            XPos -= 1
            ' Backing up past the left edge moves to the last column of the previous row.
            If XPos < MinX Then
                Ypos -= 1
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    Ret = False
                Else
                    XPos = maxX - 1
                End If
            End If
            If Ypos < Yoffset Then Yoffset = Ypos
        End If

        Return Ret
    End Function

    ''' <summary>
    ''' Appends rows until Ypos is a valid index, raising Capacity by the same amount so it keeps
    ''' matching Count for the trim in LoadWC2. For example, 130 rows and Ypos 131 adds 2 rows.
    ''' </summary>
    Sub ChkYPos()
        If Ypos > Screen.Count - 1 Then
            Dim tmpAddRows As Integer = Ypos + 1 - Screen.Count

            Screen.Capacity += tmpAddRows

            For Idx As Integer = 1 To tmpAddRows
                Screen.Add(CreateNewLine)
            Next
        End If
    End Sub

    Public Function NotZero(ByVal iVal As Integer) As Integer
        Return IIf(iVal = 0, 1, iVal)
    End Function

    Public Function ChkNum(ByVal iVal As Object) As Integer
        ' Blank, Nothing or non-numeric values, such as the empty fields BuildParams makes for
        ' ";;", count as 0.
        If Not Trim(iVal) = "" And Not iVal Is Nothing Then
            If IsNumeric(iVal) Then Return CInt(iVal)
        End If
        Return 0
    End Function

    Public Function UniHex(ByVal iNum As Integer) As String
        ' Returns four hex digits, zero-padded on the left, so 65 gives "0041"; longer results
        ' keep only their last four digits.
        Return Right("0000" & Bin.BinFunctions.Decimal2BaseN(iNum, 16), 4)
    End Function

    ''' <summary>
    ''' Replaces the canvas contents with a copy of Screen while holding a lock on the canvas, with
    ''' layout suspended until after RedrawImage. Each canvas row is a fresh CreateNewLine row whose
    ''' cells are filled by Clone from the parsed cells, so both grids are assumed to have maxX
    ''' cells per row.
    ''' </summary>
    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        If Not Screen Is Nothing Then
            SyncLock scr
                scr.SuspendControlLayout()

                scr.oScreen.Clear()
                scr.oScreen.Capacity = Screen.Count
                scr.AnsiHeight = Screen.Count
                scr.FileName = FileName
                For l As Integer = 0 To Screen.Count - 1
                    scr.oScreen.Add(CreateNewLine)
                    For r As Integer = 0 To maxX - 1
                        CType(scr.oScreen(l)(r), ScreenChar).Clone(Screen(l)(r))
                    Next
                Next

                scr.RedrawImage()

                scr.ResumeControlLayout()
            End SyncLock
        End If
    End Sub


End Class
