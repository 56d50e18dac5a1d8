' Reads and writes text screens that carry inline @X color codes, turning each byte into a cell of
' an IScreenCharPage and back. The Load overload that takes a canvas walks the bytes with a
' three-state parser (plain text, after @, after @X). It moves a cursor (XPos, Ypos) through
' SetChar, grows the page as rows are reached, moves any SAUCE record into the canvas, and raises
' ProgressChanged, StateChanged and LoadFinished. The two Load functions instead pad the bytes and
' hand them to LoadPadded. Saving reverses this: GetBytes trims each row with LastChar, emits an
' @X code whenever cell colors change, and appends the canvas SAUCE record.
Imports ANSI_Editor.Bin
Imports ANSI_Editor.GlobalSupport

Public Class FileTypePCB
    Implements IFileFormat

    ''' <summary>
    ''' Stays Nothing until a canvas load finishes; toAnsiCanvas does nothing while it is Nothing.
    ''' </summary>
    Public Property ScreenCanvas As IScreenCharPage = Nothing Implements IFileFormat.ScreenCanvas
    ''' <summary>
    ''' Read index into the padded byte array during a canvas load; the parser moves it forward by
    ''' more than one when it consumes a command, a color code or a SAUCE record.
    ''' </summary>
    Public iLoop As Integer = 0
    ''' <summary>
    ''' Cursor origin: a load starts at MinX/MinY and a line feed returns X to MinX, while SetChar's
    ''' forward wrap goes to column 0.
    ''' </summary>
    Public MinX As Integer = 0
    Public MinY As Integer = 0
    ''' <summary>
    ''' Row width: SetChar wraps after column maxX-1, CreateNewLine sizes rows with it, and a canvas
    ''' load forces the canvas AnsiWidth to it.
    ''' </summary>
    Public Property maxX As Integer = 80 Implements IFileFormat.maxX

    Public ForeColor As Byte = 7
    Public BackColor As Byte = 0
    Public LineWrap As Boolean = True
    Public Blink As Boolean = False
    ''' <summary>
    ''' Holds 8 or 0 and is added to ForeColor whenever a cell is written, so a foreground digit 8
    ''' to F is stored as ForeColor 0 to 7 plus Bold 8.
    ''' </summary>
    Public Bold As Byte = 0
    Public Reversed As Boolean = False
    Public Yoffset As Integer = 0
    Public XPos As Integer = 1
    Public Ypos As Integer = 1

    Private WithEvents _oSauce As New SauceMeta
    Public Property oSauce As ISauceMeta Implements IFileFormat.oSauce
        Get
            Return _oSauce
        End Get
        Set(value As ISauceMeta)
            _oSauce = value
        End Set
    End Property

    Public Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce
    Public Property FileName As String = "" Implements IFileFormat.FileName
    ''' <summary>
    ''' -1 until a canvas load sets it to 0; after that it is raised to the highest row reached.
    ''' </summary>
    Public LinesUsed As Integer = -1
    Private Colors() As System.Drawing.Color
    ''' <summary>
    ''' multiplier turns a byte index into a percentage, and iLastPos keeps the last percentage
    ''' reported.
    ''' </summary>
    Private multiplier As Double = 0.0
    Private iLastPos As Integer = 0

    Public Event ProgressChanged(sender As IFileFormat, iProgress As Integer) Implements IFileFormat.ProgressChanged
    Public Event LoadFinished(sender As IFileFormat, e As EventArgs) Implements IFileFormat.LoadFinished
    Public Event StateChanged(sender As IFileFormat, newState As eStatus) Implements IFileFormat.StateChanged

    Public Property FontWidth As Integer = -1 Implements IFileFormat.FontWidth
    Public Property FontHeight As Integer = -1 Implements IFileFormat.FontHeight

    Private _State As eStatus = eStatus.NewObject
    Public ReadOnly Property State As eStatus Implements IFileFormat.State
        Get
            Return _State
        End Get
    End Property

    ''' <summary>
    ''' Raises StateChanged only on a real change, so the repeated LoadFile calls in Load produce a
    ''' single event.
    ''' </summary>
    Private Sub SetState(newState As eStatus)
        If Not newState.Equals(_State) Then
            _State = newState
            RaiseEvent StateChanged(Me, _State)
        End If
    End Sub

    Public Sub New()
        maxX = 80
    End Sub

    Public Sub New(w As Integer)
        maxX = w
    End Sub

    ''' <summary>
    ''' Returns Nothing without parsing when the file is missing. The local oSauce shadows the
    ''' property, so the property is not set here.
    ''' </summary>
    Public Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = sFile
        Dim aFile() As Byte
        Dim oSauce As SauceMeta = Nothing

        If IO.File.Exists(sFile) Then
            aFile = BinFunctions.ReadBinaryFile(sFile)

            oSauce = LoadPCB(BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, aFile))
        End If

        Return oSauce
    End Function

    Public Function Load(aFile() As Byte, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = "New.PCB"
        ' The padded bytes go to LoadPadded, which returns the SAUCE result.
        Return LoadPCB(BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, aFile))
    End Function

    ''' <summary>
    ''' A String is taken as a path and a Byte() as file content; any other type exits with State
    ''' left at LoadFile and no LoadFinished. A path that does not exist leaves tempFile empty, so
    ''' no bytes are parsed.
    ''' </summary>
    Public Sub Load(ocan As ICanvas, oFile As Object) Implements IFileFormat.Load
        SetState(eStatus.LoadFile)
        Dim aFile() As Byte
        Dim tempFile() As Byte = {}
        Dim iLast As Integer

        Dim bShowChar As Boolean
        Dim CurChar As Integer
        Dim sFile As String = "NEW.PCB"
        If TypeOf (oFile) Is String Then
            sFile = CType(oFile, String)
            If IO.File.Exists(sFile) Then
                tempFile = BinFunctions.ReadBinaryFile(sFile)
            End If
        ElseIf TypeOf (oFile) Is Byte() Then
            tempFile = CType(oFile, Byte())
        Else
            Exit Sub
        End If

        SetState(eStatus.LoadFile)
        aFile = BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, tempFile)

        FileName = sFile
        ' Without a canvas the method returns before LoadFinished, with only FileName updated.
        If ocan Is Nothing Then
            ' Not much to do here but return with defaults set
            Exit Sub
        End If
        ocan.FileName = sFile

        ocan.oSauce = Nothing

        ' trapUndo is off while cells are written; it is turned back on, followed by PageSaved,
        ' once parsing ends.
        ocan.Scr.trapUndo = False
        FontWidth = ocan.FontSize.Width
        FontHeight = ocan.FontSize.Height

        Colors = ocan.CustomPal

        If ocan.AnsiWidth <> maxX Then ocan.AnsiWidth = maxX

        iLast = 0
        Dim sCode As String = ""
        ' Attributes and cursor are reset so colors from a previous load do not carry into this
        ' one.
        ForeColor = 7
        BackColor = 0
        LineWrap = True
        Blink = False
        Bold = 0
        Reversed = False

        LinesUsed = 0
        ' DoEvents runs only when GetInputState reports pending input, which keeps the UI
        ' responsive without pumping messages on every byte.
        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

        XPos = MinX
        Ypos = MinY
        ' Needs at least two elements; parsing starts at index 1, so element 0 of the merged array
        ' is never read as content.
        If aFile IsNot Nothing AndAlso UBound(aFile) > 0 Then
            iLoop = 1
            SetState(eStatus.ImportFile)
            RaiseEvent ProgressChanged(Me, 0)
            ' For example, with UBound 400 the multiplier is 0.25, so index 4 reports 1 percent.
            multiplier = 100.0 / UBound(aFile)
            iLastPos = 0
            Do Until iLoop > UBound(aFile)
                bShowChar = True
                CurChar = aFile(iLoop)

                ' iLast is the parser state: 0 is plain text, 1 follows an AT code, 2 follows AT
                ' then X.
                Select Case iLast
                    Case 0
                        If CurChar = e_control.AT Then
                            iLast = 1
                            bShowChar = False
                        End If
                        ' Byte 26 means a SAUCE record would start after it and byte 83 means it
                        ' starts at this byte; bsi shifts the five-byte window. With 26 at index
                        ' 500 bytes 501 to 505 are compared, with 83 bytes 500 to 504. A byte 83
                        ' that does not begin SAUCE falls through and is printed.
                        If CurChar = 26 Or CurChar = 83 Then
                            Dim bsi = If(CurChar = 83, 1, 0)
                            If UBound(aFile) >= (iLoop + SauceMeta.RecordLength - bsi) Then
                                sCode = ""
                                For z = 1 - bsi To 5 - bsi
                                    sCode &= Chr(aFile(iLoop + z))
                                Next
                                If sCode = "SAUCE" Then
                                    bShowChar = False
                                    ocan.oSauce = New SauceMeta
                                    ' Moves iLoop onto the first record byte; GetFromByteArray
                                    ' returns the index where parsing continues.
                                    iLoop += 1 - bsi
                                    iLoop = ocan.oSauce.GetFromByteArray(aFile, iLoop)
                                    Me.bHasSauce = True
                                End If
                            End If
                        End If
                    Case 1
                        If CurChar = e_control.X Then
                            iLast = 2
                            bShowChar = False
                        Else ' Check for Remarks, Pause
                            Dim bCheckChar As Boolean = True
                            ' Needs four bytes from here; sCode takes up to five, fewer near the
                            ' end. A matched CLS, PON or POFF command is dropped without effect:
                            ' iLoop += 3 plus the loop's own step consumes all four bytes of CLS
                            ' or PON, and iLoop += 4 plus the step consumes POFF.
                            If UBound(aFile) >= (iLoop + 3) Then
                                sCode = ""
                                For z = 0 To Math.Min(4, UBound(aFile) - iLoop)
                                    sCode = sCode & Chr(aFile(iLoop + z))
                                Next
                                If Left(sCode, 4) = Left("CLS" & ChrW(e_control.AT), 4) Or Left(sCode, 4) = Left("PON" & ChrW(e_control.AT), 4) Then
                                    iLoop += 3
                                    iLast = 0
                                    bCheckChar = False
                                    bShowChar = False
                                ElseIf sCode = "POFF" & ChrW(e_control.AT) Then
                                    iLoop += 4
                                    iLast = 0
                                    bCheckChar = False
                                    bShowChar = False
                                End If
                            End If
                            ' An unrecognised sequence writes the pending AT literally, then lets
                            ' the current byte fall through to plain-text handling, since
                            ' bShowChar is True and iLast is 0.
                            If bCheckChar Then
                                ' SetChar returns False only when stepping back past the origin,
                                ' which a single character never does.
                                If Not SetChar(ChrW(e_control.AT), ocan) Then
                                    iLoop = UBound(aFile) + 1
                                Else
                                    bShowChar = True
                                    iLast = 0
                                End If
                            End If
                        End If
                    Case 2
                        If UBound(aFile) >= (iLoop + 1) Then
                            ' For @X1F the background is 1 and the foreground 15, which becomes
                            ' ForeColor 7 with Bold 8; iLoop += 1 consumes the second digit.
                            If BinFunctions.isHex(Chr(CurChar)) And BinFunctions.isHex(Chr(aFile(iLoop + 1))) Then
                                ' The background digit passes through BinFunctions.Smaller
                                ' together with 7.
                                BackColor = BinFunctions.Smaller(HexToDec(Chr(CurChar)), 7)
                                ForeColor = HexToDec(Chr(aFile(iLoop + 1)))
                                If ForeColor > 7 Then
                                    Bold = 8
                                    ForeColor -= 8
                                Else
                                    Bold = 0
                                End If
                                iLast = 0
                                iLoop += 1
                                bShowChar = False
                            Else
                                bShowChar = True
                            End If
                        Else ' not enough Chars left
                            bShowChar = True
                        End If
                        ' When no valid color code follows, AT and X are written literally and the
                        ' current byte is then treated as plain text.
                        If bShowChar Then ' Last char was probably an Import
                            If Not SetChar(ChrW(e_control.AT), ocan) Then
                                iLoop = UBound(aFile) + 1
                            Else
                                If Not SetChar("X", ocan) Then
                                    iLoop = UBound(aFile) + 1
                                Else
                                    iLast = 0
                                End If
                            End If
                        End If
                End Select

                If bShowChar And iLast = 0 Then
                    Select Case CurChar
                        Case 10 ' Enter
                            Ypos += 1
                            ' A line feed past the last row grows the page by one row.
                            If Ypos > ocan.Scr.Height - 1 Then
                                ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
                                LinesUsed = Ypos
                            End If
                            XPos = MinX
                            If Ypos > LinesUsed Then LinesUsed = Ypos
                        Case 13, 26
                            ' In PCB code new line uses Chr(10)
                            ' last char being eof 0x1A (26) if file has trailing marker
                            ' just ignore it
                        Case Else ' Normal char
                            If Not SetChar(Chr(CurChar), ocan) Then
                                iLoop = UBound(aFile) + 1
                            End If
                    End Select
                End If
                iLoop += 1

                ' Events fire only when the rounded percentage rises, which limits them to about
                ' one per percent.
                If Math.Round(multiplier * iLoop, 0) > iLastPos Then
                    iLastPos = Math.Round(multiplier * iLoop, 0)
                    RaiseEvent ProgressChanged(Me, iLastPos)
                End If
                If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
            Loop
        End If

        ' Cuts the page down to the last row reached, dropping rows left over from the canvas's
        ' earlier height.
        If Ypos < ocan.Scr.Height - 1 Then
            ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
        End If
        ocan.Scr.trapUndo = True
        ocan.Scr.PageSaved()
        ' Kept so toAnsiCanvas can later reset another canvas to this page.
        _ScreenCanvas = ocan.Scr
        SetState(eStatus.ImportCompleted)
        RaiseEvent LoadFinished(Me, EventArgs.Empty)
        ocan.Scr.Refresh()
    End Sub

    Private Function LoadPCB(ByVal aAnsi As Byte()) As SauceMeta
        Return LoadPadded(Me, aAnsi, maxX)
    End Function

    ''' <summary>
    ''' Builds one blank row of maxX spaces in the current colors, with Bold added to the
    ''' foreground.
    ''' </summary>
    Public Function CreateNewLine() As ScreenChar()
        Dim fln(maxX - 1) As ScreenChar

        For iX = 0 To maxX - 1
            fln(iX) = New ScreenChar(Asc(" "),
                         ForeColor + Bold,
                         BackColor,
                         Blink,
                         Reversed)
            ' The last cell of the row is also updated with 255.
            If iX = maxX - 1 Then
                fln(iX).Update(255)
            End If
        Next
        Return fln
    End Function

    ''' <summary>
    ''' Writes at the cursor when XPos is within MinX..maxX-1, then moves the cursor. "-1" writes a
    ''' space, "-2" writes nothing, "-3" steps back, a one-character string writes its code, and
    ''' longer strings write nothing. Only the step-back path can return False.
    ''' </summary>
    Public Function SetChar(sChar As String,
                            ByRef can As ICanvas) As Boolean

        Dim show As Boolean = True
        Dim Do_Next As Boolean = True

        If XPos >= MinX And XPos < maxX Then
            If sChar = "-1" Or sChar = "-2" Or sChar = "-3" Then
                Select Case sChar
                    Case "-1"
                        can.Scr(XPos, Ypos).Update(32, ForeColor + Bold, BackColor)

                        ' Next char
                    Case "-2"
                        ' Previous char

                    Case "-3"
                        Do_Next = False
                End Select
            ElseIf sChar.Length = 1 Then
                can.Scr(XPos, Ypos).Update(Asc(sChar), ForeColor + Bold, BackColor)
            End If
        End If

        If Do_Next Then
            XPos += 1
            ' With maxX 80, XPos 79 becomes 80, which wraps to row Ypos+1 at column 0.
            If XPos > maxX - 1 Then
                Ypos += 1
                XPos = 0
            End If
            ' The page grows to Ypos+1 rows. Yoffset shifts, by Ypos minus the old height, only
            ' when the page was already taller than 25 rows.
            If Ypos > can.Scr.Height - 1 Then
                If can.Scr.Height > 25 Then
                    Yoffset += Ypos - can.Scr.Height
                End If
                can.Scr.Size = New MySize(can.Scr.Width, Ypos + 1)
                LinesUsed = Ypos
            End If
            Return show
        Else
            ' Stepping back from MinX moves to column maxX-1 of the previous row; at the top-left
            ' origin the cursor is clamped and False is returned.
            XPos -= 1
            If XPos < MinX Then
                Ypos -= 1
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    show = False
                Else
                    XPos = maxX - 1
                End If
            End If
            ' Scroll Screen down if cursor moves off the top
            If Ypos < Yoffset Then
                Yoffset = Ypos
            End If
        End If
        Return show
    End Function

    ''' <summary>
    ''' Reads digits right to left, adding digit times 16 to the power of its position: "1F" gives
    ''' 15 + 1 × 16 = 31. Case is ignored.
    ''' </summary>
    Public Function HexToDec(ByVal strHex As String) As Long
        Dim i As Integer
        Dim iTmpVal As Long
        Dim result As Long

        result = 0
        iTmpVal = 0
        For i = strHex.Length To 1 Step -1
            iTmpVal = InStr("0123456789ABCDEF", UCase(Mid(strHex, i, 1))) - 1
            If iTmpVal >= 0 Then
                result += iTmpVal * (16 ^ (strHex.Length - i))
            Else
                result = 0
                i = 0
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Copies the last loaded page into the canvas under its lock, suspending layout until the
    ''' page, height and file name are set.
    ''' </summary>
    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        If ScreenCanvas Is Nothing Then
            Exit Sub
        End If
        SyncLock scr
            scr.SuspendControlLayout()
            scr.Scr.ResetPage(Me.ScreenCanvas)
            scr.AnsiHeight = Me.ScreenCanvas.Height
            scr.FileName = Me.FileName
            scr.ResumeControlLayout()
        End SyncLock
    End Sub

    Public ReadOnly Property CanSave As Boolean = True Implements IFileFormat.CanSave

    Public Function GetBytes(oCan As ICanvas, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim Saved As Boolean
        ' Remembers whether the paint timer was already paused, so it is restarted only if this
        ' method paused it.
        Dim now = GlobalSupport_Variables.oPaintSettings.PauseTimer
        If Not GlobalSupport_Variables.oPaintSettings.PauseTimer Then GlobalSupport_Variables.oPaintSettings.PauseTimer = True
        Dim x, y As Long
        ' The unsaved-changes flag is cleared while encoding and restored afterwards, so saving
        ' bytes does not change it.
        Saved = oCan.UnsavedChanges  ' Need to allow for Undo
        oCan.UnsavedChanges = False
        ' Used columns and lines are written into the SAUCE TInfo1 and TInfo2 fields.
        x = oCan.ColumnsUsed(True)
        y = oCan.LinesUsed(False)
        Dim aPCB As Byte() = oCan.Scr.toPCB(oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32)

        oSauce = oCan.oSauce
        If oSauce IsNot Nothing Then
            ' FileSize is set before the record is appended, so it counts only the encoded screen
            ' bytes.
            oSauce.FileSize = aPCB.Length
            oSauce.TInfo1 = x
            oSauce.TInfo2 = y
            aPCB = BinFunctions.MergeByteArrays(aPCB, oSauce.toByteArray())
        End If

        oCan.UnsavedChanges = Saved

        If Not now Then GlobalSupport_Variables.oPaintSettings.PauseTimer = False

        Return aPCB
    End Function

    Public Function GetBytes(oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function

    Public Function GetBytes(oScr As IScreenCharPage,
                              spcchar As Byte,
                              Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function

    Public Function GetBytes(oScr As IScreenCharPage,
                              hardspc As Byte,
                              endchar As Byte,
                              spcchar As Byte,
                              Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim lastBackColor As Integer
        Dim bin As New List(Of Byte)

        Dim lastZ As Integer
        Dim lastfc As Integer
        Dim startX As Integer
        Dim startY As Integer
        Dim endX As Integer
        Dim endY As Integer
        Dim objLine As IScreenCharLine
        Dim objChar As IScreenChar

        ' Output width is fixed at 80 columns regardless of maxX.
        endX = 79
        endY = oScr.LinesUsed(True) - 1
        lastfc = 7
        lastBackColor = 0

        Dim i As Integer
        If endX >= 0 And endY >= 0 Then
            ' Opens with @X07, since Hex(0) is "0" and Hex(7) is "7".
            bin.AddRange(New Byte() {&H40, &H58, Asc(Hex(lastBackColor).ToString.ToUpper()), Asc(Hex(lastfc).ToString.ToUpper())})
            For z = startY To endY
                objLine = oScr(z)
                lastZ = endX
                LastChar(objLine, lastZ, hardspc, endchar, spcchar)
                If lastZ <> -1 Then
                    For i = startX To lastZ
                        objChar = oScr(i, z)
                        ' For example, a cell with foreground 14 on background 1, following 07,
                        ' emits @X1E before its character.
                        If objChar.ForeColor(False) <> lastfc Or objChar.BackColor <> lastBackColor Then
                            lastfc = objChar.ForeColor(False)
                            lastBackColor = objChar.BackColor
                            bin.AddRange(New Byte() {&H40, &H58, Asc(Hex(lastBackColor).ToString.ToUpper()), Asc(Hex(lastfc).ToString.ToUpper())})
                        End If
                        ' Hard spaces are written as spcchar; the page's cell keeps its hard
                        ' space.
                        bin.Add(If(objChar.DosChar = hardspc, spcchar, objChar.DosChar))
                    Next
                End If
                ' A row ending in column 80 wraps by itself and gets no CR LF.
                If lastZ <> endX Then bin.AddRange(New Byte() {&HD, &HA}) ' CR + LF
            Next

            ' Closes with a reset to background 0, foreground 7.
            bin.AddRange(New Byte() {&H40, &H58, &H30, &H37}) '@X07
        End If

        Return bin.ToArray
    End Function

    ''' <summary>
    ''' Encodes the bytes first, then replaces any existing file; a failure while deleting or
    ''' writing returns False.
    ''' </summary>
    Public Function SaveFile(ocan As ICanvas, sFile As String, Optional opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        Dim aSaver As Byte() = GetBytes(ocan, opt)
        Try
            If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
            IO.File.WriteAllBytes(sFile, aSaver) 'Write to new file
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Scans the row from its right end for the last cell that has content. It sets lpos to that
    ''' index and returns the cell; a fully blank row sets lpos to -1 and returns Nothing.
    ''' </summary>
    Private Function LastChar(al As IScreenCharLine,
                              ByRef lpos As Integer,
                              hs As Byte,
                              em As Byte,
                              Optional spc As Byte = 32,
                              Optional bc As Byte = 0) As ScreenChar
        Dim clst As ScreenChar = Nothing
        For i As Integer = al.Count - 1 To 0 Step -1
            ' A space, hard space or end marker still counts as content when its background
            ' differs from bc, so trailing colored blanks are kept.
            If (al(i).DosChar <> spc And al(i).DosChar <> hs And al(i).DosChar <> em) _
                Or al(i).BackColor <> bc Then
                lpos = i
                clst = al(i)
                Exit For
            End If
            If i = 0 Then
                lpos = -1
            End If
        Next
        Return clst
    End Function
End Class
