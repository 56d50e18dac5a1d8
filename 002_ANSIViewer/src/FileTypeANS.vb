' Turns ANSI art bytes into a grid of character cells (Screen, one ScreenChar array per row) and,
' when CreateFrames is set, also paints every change onto a GDI canvas so the drawing can be
' replayed as frames. Either Load overload hands the bytes to LoadAnsi, a byte-by-byte state
' machine that moves the shared cursor (XPos, Ypos) and colour fields and calls SetChar, the
' Clear* routines and ChkYPos to change the grid. Every BPF bytes the canvas is copied into
' _LastFrame, cropped to a 25-row window by CutoffFrame and raised through FrameCreated. BPS, FPS
' and CreateFrames must be set before loading, because LoadAnsi reads them once at its start. The
' parse loop runs on the calling thread and pumps window messages, so event handlers can set Pause
' or call CancelAnimation while a load is running.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Threading
Public Class FileTypeANS
    Implements IDisposable
    Implements IFileFormat
    ''' <summary>
    ''' Load stages, in the order LoadAnsi passes through them; StateChanged reports each change.
    ''' </summary>
    Public Enum eStatus As Integer
        NewObject = 0
        LoadFile = 10
        PrepareImport = 15
        ImportFile = 20
        CreateFrame = 30
        ImportCompleted = 40
        ConvertToScreen = 50
        Idle = 60
    End Enum

    ''' <summary>
    ''' FrameCreated hands out a bitmap that this class does not dispose afterwards.
    ''' </summary>
    Public Event FrameCreated(Sender As Object, Frame As Bitmap)
    Public Event LoadFinished(sender As Object, e As EventArgs)
    Public Event StateChanged(Sender As Object, newState As eStatus)
    Public Event ProgressChanged(Sender As Object, progress As Integer)


    ''' <summary>
    ''' Only sets a flag; the parse loop checks it after each byte and also inside escape-parameter
    ''' scanning, then jumps to the cancel exit.
    ''' </summary>
    Public Sub CancelAnimation()
        bCancel = True
    End Sub
    Private _State As eStatus = eStatus.NewObject
    Public ReadOnly Property State As eStatus
        Get
            Return _State
        End Get
    End Property
    ''' <summary>
    ''' Raises StateChanged only when the value really changes, so repeated calls with the same
    ''' state stay silent.
    ''' </summary>
    Private Sub SetState(newState As eStatus)
        If newState.Equals(_State) Then Return
        _State = newState
        RaiseEvent StateChanged(Me, _State)
    End Sub


    ''' <summary>
    ''' Rows of ScreenChar arrays, indexed Screen(row)(column), each maxX cells wide; ChkYPos grows
    ''' it on demand and LoadAnsi trims unused rows at the end.
    ''' </summary>
    Public Property Screen As ArrayList = Nothing Implements IFileFormat.Screen
    ''' <summary>
    ''' Current index into the byte array being parsed; it stays public so its value can be read
    ''' while a load is running.
    ''' </summary>
    Public iLoop As Integer = 0
    Public MinX As Integer = 0
    Public MinY As Integer = 0
    ''' <summary>
    ''' Row width in cells; CreateNewLine, the clear routines, SetChar and the cursor commands all
    ''' clip or wrap against it.
    ''' </summary>
    Public Property maxX As Integer = 80 Implements IFileFormat.maxX
    ''' <summary>
    ''' Palette index into Fonts.FntMgr.aColors; the character is drawn with ForeColor + Bold, so
    ''' bold selects indices 8 to 15.
    ''' </summary>
    Public ForeColor As Byte = 7
    Public BackColor As Byte = 0
    Public LineWrap As Boolean = True
    Public Blink As Boolean = False
    ''' <summary>
    ''' Either 0 or 8, added to ForeColor as a brightness offset rather than used as a flag.
    ''' </summary>
    Public Bold As Byte = 0
    Public Reversed As Boolean = False
    Private _Yoffset As Integer = 0
    ''' <summary>
    ''' First Screen row of the visible 25-row window; ChkYPos moves it as rows are added, and H, s
    ''' and u use it to turn screen-relative rows into absolute ones.
    ''' </summary>
    Public Property YOffset As Integer
        Get
            Return _Yoffset
        End Get
        Set(value As Integer)
            If Not value.Equals(_Yoffset) Then _Yoffset = value
        End Set
    End Property
    ''' <summary>
    ''' Highest row index ChkYPos has created; LoadAnsi uses it to cut off trailing rows.
    ''' </summary>
    Public LinesUsed As Integer = -1
    Public FontWidth As Integer = 8
    Public FontHeight As Integer = 16
    Public hasBlinking As Boolean = False
    Public BlinkCount As Long = 0
    Public Frames As New List(Of Image)
    ''' <summary>
    ''' Bytes per frame; cBPF counts bytes since the last frame and is reset once it reaches this
    ''' value.
    ''' </summary>
    Public BPF As Integer = 0
    ''' <summary>
    ''' Cursor column and row, both 0-based; LoadAnsi resets them to 0 before parsing.
    ''' </summary>
    Public XPos As Integer = 1
    Public Ypos As Integer = 1
    Public iFramesCount As Integer = 0
    Public cBPF As Integer = 0
    Public Property oSauce As New SauceMeta Implements IFileFormat.oSauce
    Public Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce
    Public Pause As Boolean = False
    Public Property FileName As String = "" Implements IFileFormat.FileName
    Private _BPS As Integer = 14400
    Private _FPS As Single = 25.0F
    Private _CreateFrames As Boolean = False
    Private Canvas As Bitmap = Nothing

    ''' <summary>
    ''' Falls back to a new 1x1 bitmap when no frame exists, so callers always get a Bitmap object.
    ''' </summary>
    Public ReadOnly Property LastFrame As Bitmap
        Get
            SyncLock _LastFrame
                Return If(_LastFrame Is Nothing, New Bitmap(1, 1), _LastFrame)
            End SyncLock
        End Get
    End Property
    Private _LastFrame As Bitmap = Canvas
    Public Property BPS() As Integer
        Get
            Return _BPS
        End Get
        Set(value As Integer)
            _BPS = value
        End Set
    End Property
    Public Property FPS() As Single
        Get
            Return _FPS
        End Get
        Set(value As Single)
            _FPS = value
        End Set
    End Property
    Public Property CreateFrames() As Boolean
        Get
            Return _CreateFrames
        End Get
        Set(value As Boolean)
            _CreateFrames = value
        End Set
    End Property
    Private DrawingGraphics As Graphics = Nothing
    Private bFrameChanged As Boolean = True
    Private bCancel As Boolean = False

    ''' <summary>
    ''' Starts with a black 640x400 canvas (80 columns by 25 rows of 8x16 glyphs) and a copy of it
    ''' as the last frame, so LastFrame returns something before any load.
    ''' </summary>
    Public Sub New()
        maxX = 80
        bCancel = False
        Canvas = New Bitmap(640, 400)
        _LastFrame =
            CType(Canvas.Clone, Bitmap)
        DrawingGraphics = Graphics.FromImage(Canvas)
        DrawingGraphics.Clear(Color.Black)
    End Sub

    ''' <summary>
    ''' Same as the parameterless constructor but with a row width of w cells; the canvas is still
    ''' 640 pixels wide.
    ''' </summary>
    Public Sub New(w As Integer)
        maxX = w
        bCancel = False
        Canvas = New Bitmap(640, 400)
        _LastFrame =
            CType(Canvas.Clone, Bitmap)
        DrawingGraphics = Graphics.FromImage(Canvas)
        DrawingGraphics.Clear(Color.Black)
    End Sub

    ''' <summary>
    ''' Returns Nothing without parsing when the file does not exist; in that case the state stays
    ''' LoadFile and no LoadFinished or progress events are raised.
    ''' </summary>
    Public Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As SauceMeta _
        Implements IFileFormat.Load
        bCancel = False
        FileName = sFile

        SetState(eStatus.LoadFile)

        Dim Bytes As Byte()
        Dim res As SauceMeta = Nothing
        If IO.File.Exists(sFile) Then
            ' LoadAnsi starts reading at index 1, so NullByteArray's bytes go in front of the file
            ' data and whatever sits at index 0 is never parsed.
            Bytes = Bin.BinFunctions.ReadBinaryFile(sFile)
            res = LoadAnsi(
                Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray(), Bytes))
        End If
        Return res
    End Function

    ''' <summary>
    ''' Parses an in-memory byte array the same way as the file overload, with a fixed FileName
    ''' because there is no file.
    ''' </summary>
    Public Function Load(aFile As Byte(), Optional canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        bCancel = False
        FileName = "New.ANS"
        SetState(eStatus.LoadFile)
        Return LoadAnsi(
            Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray(), aFile))
    End Function

    Private Sub DumpFrame()
    End Sub

    ''' <summary>
    ''' Resets all parse state, walks the bytes through three states (0 = plain text, 1 = just after
    ''' ESC, 2 = inside an ESC [ sequence), updates Screen and, if enabled, the canvas, then trims
    ''' Screen and frees the canvas. It returns the SAUCE record found in the data, or Nothing when
    ''' there is none or the load was cancelled.
    ''' </summary>
    Private Function LoadAnsi(aAnsi As Byte()) As SauceMeta
        SetState(eStatus.PrepareImport)
        ' A finished load disposes the canvas, so a second load on the same object needs a new one
        ' here.
        If Canvas Is Nothing Then
            Canvas = New Bitmap(640, 400)
            DrawingGraphics = Graphics.FromImage(Canvas)
            DrawingGraphics.Clear(Color.Black)
        End If
        Dim iStartLines As Integer = 1
        ' Starts with a single row; ChkYPos adds more as the cursor moves down.
        Screen = New ArrayList(iStartLines)
        For cnt As Integer = 1 To iStartLines : Screen.Add(CreateNewLine()) : Next
        hasBlinking = False
        bHasSauce = False
        Me.oSauce = New SauceMeta
        ' This local SAUCE record, not Me.oSauce, is the return value, so a file without a SAUCE
        ' block returns Nothing while the property holds a blank record.
        Dim oSauce As SauceMeta = Nothing
        Dim XPosBackup As Integer = 0
        Dim YPosBackup As Integer = 0
        Dim iState As Integer = 0
        Dim Params As String() = Nothing
        Dim Skip As Boolean = False
        Dim SkipLook As Boolean = False
        Dim iTemp As Integer = 0
        Dim i As Integer = 0
        Dim sTemp As String = ""
        Dim sChar As String = ""
        Dim bmTemp As Bitmap = Nothing
        Dim dCount As Double = 0.00
        Dim iProg As Integer = 0
        Dim iTick As Long = 0
        Frames.Clear()
        ' Integer division here: at the default 14400 bps and 25 fps, 14400 / 8 = 1800 bytes per
        ' second, / 25 = 72, floored and doubled gives 144 bytes per frame.
        BPF = Math.Floor(BPS/8/FPS)*2
        XPos = 0
        Ypos = 0
        iFramesCount = 0
        cBPF = 0
        LinesUsed = 0
        YOffset = 0
        ' Font metrics turn cell coordinates into pixel positions for drawing and cropping.
        FontWidth = Fonts.FntMgr.CurrFont.Width
        FontHeight = Fonts.FntMgr.CurrFont.Height
        ' At least two elements are required because index 0 is skipped, so an array of length 0
        ' or 1 produces an empty screen.
        If _
            aAnsi IsNot Nothing AndAlso UBound(aAnsi) > 0 Then
            iLoop = 1
            ' Percent per byte: with UBound 1000, dCount is 0.1, so progress reads 50 once iLoop
            ' reaches 500.
            dCount = 100.00/UBound(aAnsi)
            RaiseEvent ProgressChanged(Me, 0)
            SetState(eStatus.ImportFile)

            Do While iLoop <= UBound(aAnsi)
                Skip = True
                iTemp = aAnsi(iLoop)
                ' A byte below 9 is passed over and the following byte is used in its place; at
                ' the last index the same byte is kept, so reading never goes past the end.
                If iTemp < 9 Then
                    iLoop = iLoop + If(iLoop = UBound(aAnsi), 0, 1)
                    iTemp = aAnsi(iLoop)
                End If
                ' iState carries over between bytes; Skip = True at the end of this Select means
                ' the byte is treated as printable text.
                Select Case iState
                    Case 0
                        ' Byte 27 (ESC) starts a sequence; the byte is not printed.
                        If iTemp = 27 Then
                            iState = 1
                            Skip = False
                        ElseIf iTemp = 26 Or iTemp = 83 Then
                            Dim Basis As Integer = If(iTemp = 83, 1, 0)
                            ' Reads the signature only when at least 128 bytes remain from this
                            ' point, the size of a SAUCE record, so the index never runs past the
                            ' array.
                            If UBound(aAnsi) >= iLoop + 128 - Basis Then
                                sTemp = ""
                                ' With byte 26 the signature is read from iLoop+1 to iLoop+5; with
                                ' 'S' it is read from iLoop to iLoop+4.
                                For i = 1 - Basis To 5 - Basis
                                    sTemp = sTemp & Chr(aAnsi(iLoop + i))
                                Next
                                If sTemp = "SAUCE" Then
                                    Skip = False
                                    oSauce = New SauceMeta
                                    ' Points iLoop at the 'S', and GetFromByteArray returns the
                                    ' index to continue from after the record.
                                    iLoop = iLoop + (1 - Basis)
                                    iLoop = oSauce.GetFromByteArray(aAnsi, iLoop)
                                    Me.oSauce = oSauce
                                    bHasSauce = True
                                End If
                            End If
                        End If
                    Case 1
                        ' ESC followed by '[' (91) enters parameter parsing.
                        If iTemp = 91 Then
                            iState = 2
                            Skip = False
                        ElseIf Not SetChar(ChrW(27)) Then
                            Skip = False
                        Else
                            Skip = True
                            iState = 0
                        End If
                    ' The byte after '[' is either a parameter character (digit, ';' or '?') or
                    ' the command letter itself.
                    Case 2
                        Dim EndCode As Object = UBound(aAnsi)
                        sChar = Chr(iTemp)
                        ' Collects parameter characters into sChar until a letter (the command) or
                        ' a new ESC ends the sequence; iTemp ends up holding that last byte.
                        If (iTemp >= 48 And iTemp <= 57) Or iTemp = 59 Or iTemp = 63 Then
                            SkipLook = False
                            Do Until SkipLook = True
                                iLoop = iLoop + 1
                                cBPF = cBPF + 1
                                ' Running off the end stops collection; the last byte read stays
                                ' in iTemp and is tested as a command.
                                If iLoop > EndCode Then
                                    SkipLook = True
                                Else
                                    iTemp = aAnsi(iLoop)
                                    sChar = sChar & Chr(iTemp)
                                    If (iTemp >= 65 And iTemp <= 90) Or (iTemp >= 97 And iTemp <= 122) _
                                        Or iTemp = 27 Then
                                        SkipLook = True
                                    End If
                                End If
                                ' A new ESC in the middle of parameters drops the partial sequence
                                ' and restarts in state 1 with the next byte.
                                If iTemp = 27 Then
                                    iState = 1
                                    Skip = False
                                End If
                                If bCancel Then SkipLook = True
                            Loop
                            ' Jumps straight to the cancel exit without finishing the current
                            ' sequence.
                            If bCancel Then GoTo L100
                        End If
                        ' Not reached when an embedded ESC switched the state back to 1, so the
                        ' partial sequence is never executed.
                        If iState = 2 Then
                            ' Params(0) is a placeholder, real parameters start at index 1, so
                            ' iUpper > 0 means at least one was given; for example "1;31m" yields
                            ' iUpper = 2.
                            Params = BuildParams(sChar)
                            Dim iUpper As Integer = UBound(Params)
                            Select Case Chr(iTemp)
                                Case "A" ' cursor up
                                    ' A missing or zero count means 1, as is usual for cursor
                                    ' movement commands.
                                    If iUpper > 0 Then
                                        i = ChkNum(Params(1))
                                        If i = 0 Then i = 1
                                    Else : i = 1
                                    End If
                                    Ypos = Ypos - i
                                    If Ypos < MinY Then Ypos = MinY
                                Case "B" ' cursor down
                                    If iUpper > 0 Then
                                        i = ChkNum(Params(1))
                                        If i = 0 Then i = 1
                                    Else : i = 1
                                    End If
                                    ' The downward move is capped at 25 rows; ChkYPos then adds
                                    ' rows if the cursor went past the end of Screen.
                                    If i > 25 Then i = 25
                                    Ypos = Ypos + i
                                    ChkYPos()
                                Case "C" ' cursor forward
                                    If iUpper > 0 Then
                                        i = ChkNum(Params(1))
                                        If i = 0 Then i = 1
                                    Else
                                        i = 1
                                    End If
                                    ' The cursor can end on column maxX, one past the last cell;
                                    ' SetChar writes nothing there but still advances, which moves
                                    ' on to the next row.
                                    If XPos + i > maxX Then
                                        XPos = maxX
                                    Else
                                        XPos = XPos + i
                                    End If
                                Case "D" ' cursor back
                                    If iUpper > 0 Then
                                        i = ChkNum(Params(1))
                                        If i = 0 Then i = 1
                                    Else : i = 1
                                    End If
                                    ' A count of 255 or 225 sends the cursor straight to MinX on
                                    ' the same row instead of stepping back.
                                    If i = 255 Or i = 225 Then
                                        XPos = MinX
                                    Else
                                        ' Cells before the cursor are Ypos*maxX + XPos: at row 2,
                                        ' column 5 with maxX 80 that is 165, so ESC[200D goes to
                                        ' the top-left corner.
                                        If i > (Ypos)*(maxX) + XPos Then
                                            Ypos = MinY
                                            XPos = MinX
                                        Else
                                            ' Steps back one cell at a time through SetChar's "-3"
                                            ' mode, which wraps to the end of the previous row and
                                            ' returns False at the top-left.
                                            For iStep As Integer = 1 To i
                                                If Me.SetChar("-3") = False Then Exit For
                                            Next
                                        End If
                                    End If
                                Case "H", "f" ' cursor position || force cursor position
                                    If iUpper > 0 Then
                                        i = ChkNum(Params(1))
                                        If i > 25 Then i = 25
                                        ' The row is 1-based and relative to the visible window:
                                        ' ESC[5;10H with YOffset 3 puts Ypos at 7 and XPos at 9.
                                        Ypos = CInt(IIf(i > 0, YOffset + (i - 1), MinY))
                                    Else
                                        Ypos = MinY
                                    End If
                                    If iUpper > 1 Then
                                        i = ChkNum(Params(2))
                                        If i > 80 Then i = 80
                                        ' The column is capped at 80 here and then clamped to maxX
                                        ' - 1, so narrower rows are kept in range as well.
                                        XPos = CInt(IIf(i > 0, MinX + (i - 1), MinX))
                                    Else
                                        XPos = MinX
                                    End If
                                    If Ypos < MinY Then Ypos = MinY
                                    If XPos > maxX - 1 Then XPos = maxX - 1
                                    If XPos < MinX Then XPos = MinX
                                    ChkYPos()
                                Case "J" ' erase display
                                    Dim ED_n As Integer = 0
                                    If iUpper > 0 Then ED_n = ChkNum(Params(1))

                                    ' 0 clears from the cursor down, 1 clears from the top to the
                                    ' cursor, and 2 clears every row and homes the cursor; other
                                    ' values do nothing.
                                    Select Case ED_n
                                        Case 0 ' clear from cursor to end of screen
                                            Me.ClearLineFromCursor(Ypos, XPos)
                                            If Ypos < (Me.Screen.Count - 1) Then
                                                For iCnt As Integer = Ypos + 1 To Me.Screen.Count - 1
                                                    Me.ClearLine(iCnt)
                                                Next
                                            End If
                                        Case 1 ' clear from cursor to beginning of the screen
                                            Me.ClearLineToCursor(Ypos, XPos)
                                            If Ypos > MinY Then
                                                For iCnt As Integer = MinY To (Ypos - 1)
                                                    Me.ClearLine(iCnt)
                                                Next
                                            End If
                                        Case 2 ' clear display
                                            For iCnt As Integer = MinY To Me.Screen.Count - 1
                                                Me.ClearLine(iCnt)
                                            Next
                                            XPos = MinX
                                            Ypos = MinY
                                    End Select
                                ' Each parameter is applied in order, so in "0;1;31" the reset
                                ' comes first, then bold, then the foreground colour.
                                Case "m" ' colors 
                                    ' ESC[m with no parameters resets attributes just as 0 does.
                                    If iUpper = 0 Then
                                        ForeColor = 7
                                        BackColor = 0
                                        Blink = False
                                        Bold = 0
                                        Reversed = False
                                        Exit Select
                                    End If
                                    For iCnt As Integer = 1 To iUpper
                                        i = ChkNum(Params(iCnt))
                                        Select Case i
                                            Case 0
                                                'reset
                                                ForeColor = 7
                                                BackColor = 0
                                                Blink = False
                                                Bold = 0
                                                Reversed = False
                                            Case 1 'Bold ON
                                                ' Adds 8 to the foreground index when drawing,
                                                ' selecting the bright half of the palette.
                                                Bold = 8
                                            Case 2
                                                Bold = 0
                                            Case 5 'Blink ON
                                                Blink = True
                                                hasBlinking = True
                                            ' Inverse video is done by fixing the colours to black
                                            ' on grey; Reversed is not set here.
                                            Case 7
                                                ForeColor = 0
                                                BackColor = 7
                                            Case 22 'Bold OFF
                                                Bold = 0
                                            Case 25
                                                Blink = False
                                            Case 27
                                            Case 30
                                                ForeColor = 0
                                            ' Maps ANSI colour numbers to palette indices: 31 goes
                                            ' to 4, 33 to 6, 34 to 1 and 36 to 3, while 30, 32, 35
                                            ' and 37 keep their numbers.
                                            Case 31
                                                ForeColor = 4
                                            Case 32
                                                ForeColor = 2
                                            Case 33
                                                ForeColor = 6
                                            Case 34
                                                ForeColor = 1
                                            Case 35
                                                ForeColor = 5
                                            Case 36
                                                ForeColor = 3
                                            Case 37
                                                ForeColor = 7
                                            Case 40
                                                BackColor = 0
                                            Case 41
                                                BackColor = 4
                                            Case 42
                                                BackColor = 2
                                            Case 43
                                                BackColor = 6
                                            Case 44
                                                BackColor = 1
                                            Case 45
                                                BackColor = 5
                                            Case 46
                                                BackColor = 3
                                            Case 47
                                                BackColor = 7
                                        End Select
                                    Next
                                ' 0 clears to the end of the line, 1 clears to the cursor
                                ' inclusive, and 2 clears the whole line, all using the current
                                ' colours.
                                Case "K" 'Erase line
                                    Dim iOut As Integer = 0
                                    If iUpper > 0 Then iOut = ChkNum(Params(1))
                                    Select Case iOut
                                        Case 0
                                            ClearLineFromCursor(Ypos, XPos)
                                        Case 1
                                            Me.ClearLineToCursor(Ypos, XPos)
                                        Case 2
                                            Me.ClearLine(Ypos)
                                    End Select
                                Case "s" ' savecursor
                                    ' The saved row is stored relative to YOffset, so after
                                    ' scrolling, restoring puts the cursor on the same visible
                                    ' row, not the same absolute one.
                                    XPosBackup = XPos
                                    YPosBackup = Ypos - YOffset
                                Case "u" ' loadcursor
                                    XPos = XPosBackup
                                    Ypos = YPosBackup + YOffset
                                Case "n"
                                Case "h"
                                    If iUpper > 0 Then
                                        ' Params is compared as text because ChkNum turns "?7"
                                        ' into 0.
                                        If Params(1) = "?7" Or Params(1) = "7" Then LineWrap = True
                                    End If
                                Case "l"
                                    If iUpper > 0 Then
                                        If Params(1) = "?7" Or Params(1) = "7" Then LineWrap = False
                                    End If
                            End Select

                            Skip = False
                            iState = 0
                        End If
                End Select
                ' Plain text: bytes that no escape or SAUCE branch consumed.
                If Skip And iState = 0 Then
                    Select Case iTemp
                        Case 10 ' jump to next line
                            Ypos = Ypos + 1
                            XPos = MinX
                        Case 13
                        Case 26
                        Case 9
                            ' Pads with spaces to the next multiple of 8: from column 3 it writes
                            ' 5 spaces and stops at 8; from column 8 it writes a full 8.
                            For iCnt2 As Integer = 1 To 8 - (XPos Mod 8)
                                Me.SetChar(" ")
                            Next
                        Case Else
                            Me.SetChar(Chr(iTemp))
                    End Select
                End If
                ' Run after every byte so that a cursor moved below the last row always has a row
                ' to write into.
                ChkYPos()
                iLoop = iLoop + 1
                cBPF = cBPF + 1
                If bCancel Then Exit Do
                ' Frames are produced only every BPF bytes, which sets the playback speed; with
                ' CreateFrames off the counter still resets.
                If cBPF >= BPF Then
                    If CreateFrames Then

                        SetState(eStatus.CreateFrame)
                        ' The canvas is copied only when something was drawn since the last copy;
                        ' otherwise the previous snapshot is reused.
                        If bFrameChanged Then
                            bFrameChanged = False
                            ' Locks are taken in the order _LastFrame then Canvas, the same order
                            ' as in ChkYPos.
                            SyncLock _LastFrame
                                _LastFrame.Dispose()
                                _LastFrame = Nothing
                                SyncLock Canvas
                                    _LastFrame =
                                        CType(Canvas.Clone, Bitmap)
                                End SyncLock
                            End SyncLock
                        End If
                        iFramesCount = iFramesCount + 1
                        SyncLock _LastFrame
                            DumpFrame()
                            Dim bmClone As Bitmap = CType(_LastFrame.Clone, Bitmap)
                            ' A canvas taller than 25 rows is cropped to the visible window
                            ' starting at YOffset.
                            Dim bmFrame As Bitmap = CutoffFrame(bmClone, YOffset)
                            RaiseEvent FrameCreated(Me, bmFrame)
                            ' When CutoffFrame returned the clone itself, the clone is the raised
                            ' frame and is kept; otherwise only the cropped copy goes out.
                            If bmFrame IsNot bmClone Then bmClone.Dispose()
                        End SyncLock
                        SetState(eStatus.ImportFile)

                    End If
                    cBPF = 0
                End If

                ' Every 500 bytes, pending window messages are processed so the UI stays
                ' responsive and handlers can set Pause or cancel.
                If iLoop - iTick >= 500 Then
                    iTick = iLoop
                    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                End If
                ' Blocks in place, checking every 10 ms, until Pause is cleared.
                If Pause Then
                    Do While Pause
                        Thread.Sleep(10)
                        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                    Loop
                End If
                ' Raises ProgressChanged only when the rounded percentage goes up, not on every
                ' byte.
                If Math.Round(dCount*iLoop, 0) > iProg Then
                    iProg = Math.Round(dCount*iLoop, 0)
                    RaiseEvent ProgressChanged(Me, iProg)
                End If
            Loop
        End If
L100:
        ' A cancelled load skips the final frame and row trimming, keeps its canvas, raises no
        ' final progress event and returns Nothing.
        If bCancel Then
            SetState(eStatus.ImportCompleted)
            RaiseEvent LoadFinished(Me, EventArgs.Empty)

            Return Nothing
        End If
        ' A final frame is forced even when fewer than BPF bytes came after the last one, so the
        ' finished picture is always shown.
        If CreateFrames Then

            SetState(eStatus.CreateFrame)
            SyncLock _LastFrame
                _LastFrame.Dispose()
                _LastFrame = Nothing
                SyncLock Canvas
                    _LastFrame =
                        CType(Canvas.Clone, Bitmap)
                End SyncLock
            End SyncLock
            iFramesCount = iFramesCount + 1
            SyncLock _LastFrame
                DumpFrame()
                Dim bmClone As Bitmap = CType(_LastFrame.Clone, Bitmap)
                Dim bmFrame As Bitmap = CutoffFrame(bmClone, YOffset)
                RaiseEvent FrameCreated(Me, bmFrame)
                If bmFrame IsNot bmClone Then bmClone.Dispose()
            End SyncLock
            SetState(eStatus.ImportFile)

        End If

        ' ChkYPos keeps Capacity equal to Count. This drops rows below the last used row and shrinks
        ' the list to match.
        If LinesUsed < Me.Screen.Capacity - 1 Then
            ' With 30 rows and LinesUsed 27, rows from index 28 onward (2 rows) are removed and
            ' Capacity is set to 28.
            Me.Screen.RemoveRange(LinesUsed + 1, Me.Screen.Capacity - 1 - LinesUsed)
            Me.Screen.Capacity = LinesUsed + 1
        End If

        ' The canvas is freed after every completed load; LastFrame still holds the final
        ' snapshot.
        Try
            DrawingGraphics.Dispose()
            DrawingGraphics = Nothing
            Canvas.Dispose()
            Canvas = Nothing
        Catch ex As Exception
        End Try
        SetState(eStatus.ImportCompleted)
        RaiseEvent LoadFinished(Me, EventArgs.Empty)
        RaiseEvent ProgressChanged(Me, 100)
        ' Returns the record found in the data rather than Me.oSauce, which stays blank when no
        ' record was found.
        Return oSauce
    End Function

    ''' <summary>
    ''' Builds a row of maxX fresh cells; ScreenChar's constructor sets their default content.
    ''' </summary>
    Public Function CreateNewLine() As ScreenChar()
        Dim sc(maxX - 1) As ScreenChar
        For iCnt As Integer = 0 To maxX - 1
            sc(iCnt) = New ScreenChar()
        Next
        Return sc
    End Function

    ''' <summary>
    ''' Crops a frame to 640x400 pixels, which is 25 rows of 16-pixel glyphs; a bitmap of that
    ''' height or less is returned as it is, not copied.
    ''' </summary>
    Public Function CutoffFrame(bm As Bitmap, yoff As Integer) As Bitmap
        If bm Is Nothing Then Return bm
        If bm.Height <= 400 Then Return bm
        Dim bOut As New Bitmap(640, 400)
        Dim gOut As Graphics = Graphics.FromImage(bOut)
        gOut.Clear(Color.Black)
        ' The crop starts yoff text rows down: YOffset 5 with FontHeight 16 takes pixels 80 to
        ' 479.
        Dim srcRect As Rectangle = New Rectangle(0, yoff*FontHeight, 640, 400)
        Dim destRect As Rectangle = New Rectangle(0, 0, 640, 400)
        gOut.DrawImage(bm, destRect, srcRect, GraphicsUnit.Pixel)
        gOut.Dispose()
        gOut = Nothing
        Return bOut
    End Function

    ''' <summary>
    ''' Fills the row with spaces in the current colours, marks its last cell with FntMgr.EndMarker,
    ''' and paints the row background on the canvas.
    ''' </summary>
    Public Sub ClearLine(iLine As Integer)
        For iChar As Integer = MinX To maxX - 1
            Me.Screen(iLine)(iChar).Update(32, ForeColor + Bold, BackColor)
            If iChar = maxX - 1 Then Me.Screen(iLine)(iChar).Update(Fonts.FntMgr.EndMarker)
        Next
        If CreateFrames Then
            SyncLock DrawingGraphics
                Using oBrush As SolidBrush = New SolidBrush(Fonts.FntMgr.aColors(BackColor))
                    ' Paints maxX cells of background across the row, so a 640-pixel canvas is
                    ' covered fully at 80 columns of 8 pixels.
                    DrawingGraphics.FillRectangle(oBrush, New Rectangle(0, iLine*FontHeight, maxX*FontWidth, FontHeight))
                    oBrush.Dispose()
                End Using
            End SyncLock
            bFrameChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Clears from MinX up to and including ipos; ClearLine's end-marker rule applies when ipos
    ''' reaches the last column.
    ''' </summary>
    Public Sub ClearLineToCursor(iLine As Integer, ipos As Integer)
        For iChar As Integer = MinX To ipos
            Me.Screen(iLine)(iChar).Update(32, ForeColor + Bold, BackColor)
            If iChar = maxX - 1 Then Me.Screen(iLine)(iChar).Update(Fonts.FntMgr.EndMarker)
        Next
        If CreateFrames Then
            SyncLock DrawingGraphics
                Using oBrush As SolidBrush = New SolidBrush(Fonts.FntMgr.aColors(BackColor))
                    DrawingGraphics.FillRectangle(oBrush,
                                                  New Rectangle(0, iLine*FontHeight, (ipos + 1)*FontWidth, FontHeight))
                    oBrush.Dispose()
                End Using
            End SyncLock
            bFrameChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Clears from iPos to the last column and paints the matching part of the row on the canvas;
    ''' unlike the other clear routines, it draws without taking the DrawingGraphics lock.
    ''' </summary>
    Public Sub ClearLineFromCursor(iLine As Integer, iPos As Integer)
        For iChar As Integer = iPos To maxX - 1
            Me.Screen(iLine)(iChar).Update(32, ForeColor + Bold, BackColor)
            If iChar = maxX - 1 Then Me.Screen(iLine)(iChar).Update(Fonts.FntMgr.EndMarker)
        Next
        If CreateFrames Then

            Using oBrush As SolidBrush = New SolidBrush(Fonts.FntMgr.aColors(BackColor))
                DrawingGraphics.FillRectangle(oBrush,
                                              New Rectangle(iPos*FontWidth, iLine*FontHeight, (maxX - iPos + 1)*FontWidth,
                                                            FontHeight))
                oBrush.Dispose()
            End Using
            bFrameChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Moves right iNum cells, wrapping to column 0 of the next row and growing Screen if needed;
    ''' it returns True in every case.
    ''' </summary>
    Public Function MoveCursorFW(iNum As Integer) As Boolean
        Dim iOut As Boolean = True

        For iCnt As Integer = 1 To iNum
            XPos = XPos + 1
            If XPos > maxX - 1 Then
                Ypos = Ypos + 1
                XPos = 0
                ChkYPos()
            End If
        Next
        Return iOut
    End Function

    ''' <summary>
    ''' Moves left iNum cells, wrapping to the end of the previous row; it returns False and stops
    ''' at MinY once it passes the top row.
    ''' </summary>
    Public Function MoveCursorBW(iNum As Integer) As Boolean
        Dim iOut As Boolean = True

        For iCnt As Integer = 1 To iNum
            XPos = XPos - 1
            If XPos < MinX Then
                Ypos = Ypos - 1
                XPos = maxX - 1
                If Ypos < MinY Then
                    Ypos = MinY
                    iOut = False
                    Exit For
                End If
            End If
        Next
        Return iOut
    End Function

    ''' <summary>
    ''' Splits an escape body into its number groups, using any character other than a digit or '?'
    ''' as a separator; index 0 always holds "0". Example: "1;31m" gives {"0","1","31"}; a
    ''' single-character body such as "m" gives only {"0"}.
    ''' </summary>
    Public Function BuildParams(str As String) As String()
        Dim iCnt As Integer = 0
        Dim cCnt As Integer = 0
        Dim sBuffer As String = str
        Dim sParam As String = ""
        Dim SkipLoop As Boolean = False
        Dim aOut(0) As String
        aOut(0) = 0
        If sBuffer.Length > 1 Then
            Do While sBuffer.Length > 0
                cCnt = 0
                sParam = ""
                SkipLoop = False
                ' Reads one group: digits and '?' are added to sParam, and the first other
                ' character ends the group and is consumed with it.
                Do Until SkipLoop = True Or cCnt >= sBuffer.Length
                    If (Asc(Mid(sBuffer, cCnt + 1, 1)) >= 48 And Asc(Mid(sBuffer, cCnt + 1, 1)) <= 57) _
                        Or Asc(Mid(sBuffer, cCnt + 1, 1)) = 63 Then
                        sParam = sParam & Mid(sBuffer, cCnt + 1, 1)
                        cCnt = cCnt + 1
                    Else
                        cCnt = cCnt + 1
                        SkipLoop = True
                    End If
                    If cCnt >= Len(sBuffer) Then SkipLoop = True
                Loop
                ' Removes the group and its separator from the front, so the outer loop ends once
                ' the buffer is empty.
                If cCnt > 0 Then sBuffer = Right(sBuffer, sBuffer.Length - cCnt)
                iCnt = iCnt + 1
                ReDim Preserve aOut(iCnt)
                aOut(iCnt) = sParam
            Loop
        End If
        Return aOut
    End Function

    ''' <summary>
    ''' Writes one character at the cursor and advances it, or handles the mode strings "-1" (blank
    ''' the cell in the current colours), "-2" (just advance) and "-3" (step back without writing).
    ''' It returns False only when stepping back past the top-left corner.
    ''' </summary>
    Public Function SetChar(sChar As String) As Boolean

        Dim iOldX As Integer = XPos
        Dim iOldY As Integer = Ypos
        Dim bOut As Boolean = (sChar <> "-3")
        Dim bRet As Boolean = True
        ' A cursor at or past maxX writes nothing, but the advance below still runs and wraps it
        ' to the next row.
        If XPos >= MinX And XPos < maxX Then
            Select Case sChar
                Case "-1", "-2", "-3"
                    Select Case sChar
                        Case "-1"
                            Me.Screen(Ypos)(XPos).Update(32, ForeColor + Bold, BackColor)
                        Case "-2"
                        Case "-3"
                            bOut = False
                    End Select
                Case Else
                    ' Other strings longer than one character write nothing but still move the
                    ' cursor forward.
                    If sChar.Length = 1 Then
                        Me.Screen(Ypos)(XPos).Update(Asc(sChar), ForeColor + Bold, BackColor)
                        If CreateFrames Then
                            SyncLock DrawingGraphics
                                MainModule.oFntMgr.DrawChar(DrawingGraphics, CByte(Asc(sChar)), CByte(ForeColor + Bold),
                                                      BackColor, CInt(XPos*FontWidth), CInt(Ypos*FontHeight), False, False, Nothing, Nothing)
                                bFrameChanged = True
                            End SyncLock
                        End If
                        ' Blink is saved per cell after the character update, so each cell keeps
                        ' the blink state that was active when it was written.
                        Me.Screen(Ypos)(XPos).blink = Blink
                    End If
            End Select
        End If
        ' Forward wrap goes to MinX on the next row; ChkYPos adds that row if it does not exist
        ' yet.
        If bOut Then
            XPos = XPos + 1
            If XPos > maxX - 1 Then
                Ypos = Ypos + 1
                XPos = MinX
                ChkYPos()
            End If
            Return bRet
        Else
            XPos = XPos - 1
            If XPos < MinX Then
                Ypos = Ypos - 1
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    bRet = False
                Else
                    XPos = maxX - 1
                End If
            End If
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Adds rows until Ypos is a valid index, records it in LinesUsed, and scrolls YOffset so the
    ''' last 25 rows are visible. With CreateFrames, it also swaps the canvas for a taller one and
    ''' copies the old drawing onto it.
    ''' </summary>
    Public Sub ChkYPos()
        If Ypos > Me.Screen.Count - 1 Then
            Dim N As Integer = Ypos + 1 - Me.Screen.Count
            ' Capacity is raised together with the row count, which keeps the two equal for the
            ' final trim in LoadAnsi.
            Me.Screen.Capacity += N
            For cnt As Integer = 1 To N : Me.Screen.Add(CreateNewLine()) : Next
            LinesUsed = Ypos
            ' Example: Ypos 30 with 26 rows adds 5 rows, making 31, and YOffset becomes 6, so rows
            ' 6 to 30 are on screen.
            If Ypos > 24 Then YOffset = Me.Screen.Count - 25
            If CreateFrames Then
                SyncLock _LastFrame
                    SyncLock Canvas
                        If DrawingGraphics IsNot Nothing Then
                            DrawingGraphics.Dispose()
                            DrawingGraphics = Nothing
                        End If
                        _LastFrame.Dispose()
                        _LastFrame = Nothing
                        _LastFrame =
                            CType(Canvas.Clone, Bitmap)
                        Canvas.Dispose()
                        Canvas = Nothing
                        Canvas = New Bitmap(640, Me.Screen.Capacity*FontHeight)
                        DrawingGraphics = Graphics.FromImage(Canvas)
                        DrawingGraphics.Clear(Color.Black)
                        ' The old canvas survives in _LastFrame, which also serves as the latest
                        ' snapshot, and is drawn at the top of the new taller canvas so nothing
                        ' drawn earlier is lost.
                        DrawingGraphics.DrawImageUnscaled(_LastFrame, New Point(0, 0))
                    End SyncLock
                End SyncLock
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns 0 into 1 and passes every other value through unchanged.
    ''' </summary>
    Public Function NotZero(iVal As Integer) As Integer
        Return CInt(IIf(iVal = 0, 1, iVal))
    End Function

    ''' <summary>
    ''' Blank, Nothing and non-numeric input all give 0, so parameters such as "?7" count as 0.
    ''' </summary>
    Public Function ChkNum(iVal) As Integer
        If Not Trim(CStr(iVal)) = "" And Not iVal Is Nothing Then
            If IsNumeric(iVal) Then
                Return CInt(iVal)
            Else : Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Four-digit uppercase hex with zero padding: 255 becomes "00FF"; values above FFFF keep only
    ''' their last four digits.
    ''' </summary>
    Public Function UniHex(iNum As Integer) As String
        Return (Right("0000" & Decimal2BaseN(iNum, 16), 4))
    End Function

    ''' <summary>
    ''' Repeated division: digits come out lowest first and are reversed at the end. Example: 255 in
    ''' base 16 gives remainder 15 ("F") with 15 left, then 15 ("F") with 0 left, so the result is
    ''' "FF".
    ''' </summary>
    Function Decimal2BaseN(value As Integer, outBase As Integer) As String
        Dim sOut As String = ""
        Dim bs As Integer = outBase
        Dim v As Integer = value
        Dim remainder As Object
        Do
            remainder = v Mod bs
            v = Math.Floor(v / bs)
            If remainder >= 10 Then
                remainder = Chr(65 + (remainder - 10))
            End If
            ' Remainders of 10 or more become letters from 'A' up.
            sOut = sOut & remainder
        Loop Until v = 0
        Return StrReverse(sOut)
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                If DrawingGraphics IsNot Nothing Then DrawingGraphics.Dispose()
                If Canvas IsNot Nothing Then
                    Canvas.Dispose()
                End If
                If _LastFrame IsNot Nothing Then
                    _LastFrame.Dispose()
                End If
                If Screen IsNot Nothing Then
                    Screen.Clear()
                    Screen = Nothing
                End If
                If Frames IsNot Nothing Then
                    Frames.Clear()
                    Frames = Nothing
                End If
            End If
        End If
        ' Set on every call, including calls with disposing False.
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
