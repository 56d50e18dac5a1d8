' Parses ANSI art bytes into a character page and can also render the parse as animation frames
' and a video. Load walks the bytes through a three-state parser: plain text, just after ESC, and
' inside an ESC[ sequence. It moves a shared cursor (XPos, Ypos) and colour state, writes cells
' through SetChar into the canvas's screen page, and raises NewAnsiCommand for each command. When
' CreateFrames is on, the same writes are painted into an off-screen bitmap, and CreateFrame crops
' a 25-row window at YOffset from it after about BPF bytes; the frames can be saved as numbered
' GIFs and joined by ffmpeg. GetBytes goes the other way and serialises the page rows into ANSI
' text with an optional SAUCE trailer. InitCanvas must have made the drawing surface and PreInit
' must reset the parser state before the byte loop runs.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports ANSI_Editor.Bin
Imports ANSI_Editor.GlobalSupport
Imports ANSI_Editor.Support.Imaging.Gif.Components

Partial Public Class FileTypeANS
    Inherits Panel
    Implements IFileFormat

    ''' <summary>
    ''' GetInputState from user32 returns nonzero when keyboard or mouse input is waiting for the
    ''' thread. The pause loop in Load uses it so that Application.DoEvents runs only when there is
    ''' input to handle.
    ''' </summary>
    Public Declare Function GetInputState Lib "user32" () As Integer

#Region "Variables / Properties"

    ''' <summary>
    ''' Page of the last completed load. The end of a successful Load sets it to ocan.Scr so that
    ''' callers can reach the result through ScreenCanvas.
    ''' </summary>
    Private WithEvents _ScreenCanvas As IScreenCharPage = Nothing
    ''' <summary>
    ''' SAUCE metadata for this file. GetBytes replaces it with the canvas's own oSauce before
    ''' appending it to the output.
    ''' </summary>
    Private WithEvents _oSauce As New SauceMeta
    Public ReadOnly Property CanSave As Boolean Implements IFileFormat.CanSave
        Get
            Return _CanSave
        End Get
    End Property
    ''' <summary>
    ''' True suspends the panel's layout. Load then skips Invalidate, DoEvents, the pause wait and
    ''' the final Refresh, so a load can run without touching the UI. Only a real change calls
    ''' SuspendLayout or ResumeLayout, which keeps the two calls paired.
    ''' </summary>
    Public Property RunsInBackground As Boolean
        Get
            Return _RunsInBackGround
        End Get
        Set(value As Boolean)
            If Not value = _RunsInBackGround Then
                _RunsInBackGround = value
                If value = True Then
                    Me.SuspendLayout()
                Else
                    Me.ResumeLayout()
                End If
            End If
        End Set
    End Property
    Public Property ScreenCanvas As IScreenCharPage Implements IFileFormat.ScreenCanvas
        Get
            Return _ScreenCanvas
        End Get
        Set(value As IScreenCharPage)
            _ScreenCanvas = value
        End Set
    End Property
    ''' <summary>
    ''' CreateAVI and CreateANIGif only matter together with a non-empty AVIFileName. In that case
    ''' each frame is also saved as a numbered GIF in TempVideoFolder, and ffmpeg assembles the GIFs
    ''' after the parse.
    ''' </summary>
    Public Property CreateAVI As Boolean
        Get
            Return _CreateAVI
        End Get
        Set(value As Boolean)
            _CreateAVI = value
        End Set
    End Property
    Public Property CreateANIGif As Boolean
        Get
            Return _CreateANIGif
        End Get
        Set(value As Boolean)
            _CreateANIGif = value
        End Set
    End Property
    ''' <summary>
    ''' Cleared at construction and at the start of each Load(ocan, oFile). It becomes True only
    ''' when the output file exists afterwards with a length above zero.
    ''' </summary>
    Public Property AVICreatedSuccessfully As Boolean
        Get
            Return _AVICreatedSuccessfully
        End Get
        Set(value As Boolean)
            _AVICreatedSuccessfully = value
        End Set
    End Property
    Public Property AVIFileName As String
        Get
            Return _AVIFileName
        End Get
        Set(value As String)
            _AVIFileName = value
        End Set
    End Property
    ''' <summary>
    ''' Column count of the ANSI page. SetChar wraps to the next row when XPos passes maxX - 1, and
    ''' Load copies this value into the canvas's AnsiWidth before parsing.
    ''' </summary>
    Public Property maxX As Integer Implements IFileFormat.maxX
        Get
            Return _MaxX
        End Get
        Set(value As Integer)
            If Not _MaxX.Equals(value) Then
                _MaxX = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' First page row shown in the 25-row frame window. ScrollUpPaint sets it once the page grows
    ''' past row 24, and CutoffFrame crops from YOffset * font height. Cursor positioning and
    ''' save/restore add it so that their row numbers stay relative to the window. PreInit resets it
    ''' to 0.
    ''' </summary>
    Public Property YOffset As Integer
        Get
            Return _Yoffset
        End Get
        Set(value As Integer)
            If Not value.Equals(_Yoffset) Then
                _Yoffset = value
            End If
        End Set
    End Property
    Public Property oSauce As ISauceMeta Implements IFileFormat.oSauce
        Get
            Return _oSauce
        End Get
        Set(value As ISauceMeta)
            _oSauce = value
        End Set
    End Property
    ''' <summary>
    ''' Set True when the parser finds a SAUCE record in the data.
    ''' </summary>
    Public Property bHasSauce As Boolean Implements IFileFormat.bHasSauce
        Get
            Return _bHasSauce
        End Get
        Set(value As Boolean)
            If Not _bHasSauce.Equals(value) Then
                _bHasSauce = value
            End If
        End Set
    End Property
    Public Property FileName As String Implements IFileFormat.FileName
        Get
            Return _FileName
        End Get
        Set(value As String)
            If Not _FileName.Equals(value) Then
                _FileName = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Bytes per second of the simulated line speed. Together with FPS it sets BPF in PreInit, so a
    ''' change only takes effect on the next load. With the defaults 14400 and 30, BPF = Floor(14400
    ''' / 8 / 30) * 2 = 120 bytes between frames.
    ''' </summary>
    Public Property BPS As Single
        Get
            Return _BPS
        End Get
        Set(value As Single)
            If Not _BPS.Equals(value) Then
                _BPS = value
            End If
        End Set
    End Property
    Public Property FPS As Single
        Get
            Return _FPS
        End Get
        Set(value As Single)
            If Not _FPS.Equals(value) Then
                _FPS = value
            End If
        End Set
    End Property
    Public Property CreateFrames As Boolean
        Get
            Return _CreateFrames
        End Get
        Set(value As Boolean)
            If Not value.Equals(_CreateFrames) Then
                _CreateFrames = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Pixel size of one character cell. Both parts stay -1 until Load copies them from the canvas;
    ''' frame painting, cropping and the video size all multiply by them.
    ''' </summary>
    Public Property FontSize As MySize
        Get
            Return New MySize(_FontWidth, _FontHeight)
        End Get
        Set(value As MySize)
            If Not value.Width.Equals(_FontWidth) Then
                _FontWidth = value.Width
            End If
            If Not value.Height.Equals(_FontHeight) Then
                _FontHeight = value.Height
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the last cropped frame, or a new 1x1 bitmap when none exists. The lock is the same
    ''' object that CreateFrame and ScrollUpPaint lock while they replace the bitmap.
    ''' </summary>
    Public ReadOnly Property LastFrame As Bitmap
        Get
            SyncLock _LastFrame
                If _LastFrame Is Nothing Then
                    Return New Bitmap(1, 1)
                End If
                Return _LastFrame
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Percentage from 0 to 100 that Load announces through ReportProgress. It moves one step per
    ''' ProgessStepSize bytes and is capped at 100.
    ''' </summary>
    Public ReadOnly Property CurrentProgress As Integer
        Get
            Return CurrProgress
        End Get
    End Property
    Public ReadOnly Property State As eStatus Implements IFileFormat.State
        Get
            Return _State
        End Get
    End Property

#Region "Privates"

    Private _CreateAVI As Boolean = False
    Private _AVIFileName As String = ""
    ''' <summary>
    ''' The end of Load treats a non-Nothing oAVI or oGif as an open writer. It disposes oAVI or
    ''' calls Finish on oGif, then checks the output file.
    ''' </summary>
    Private oAVI As Object = Nothing
    Private _CreateANIGif As Boolean = False
    Private oGif As Object = Nothing
    Private _Yoffset As Integer = 0
    ''' <summary>
    ''' Palette copied from the canvas's CustomPal at load. PerformPaintAction indexes it with
    ''' BackColor to fill cleared areas.
    ''' </summary>
    Private Colors() As Color
    Private oldAnsiAttr As New AnsiAttr      'Attribut component that will keep track of the last changes in the Attribs when processing through the ANSI


    ''' <summary>
    ''' Bytes per progress step: data.Length / 100, rounded. For 5001 bytes it is 50. When
    ''' data.Length is 50 or less it rounds to 0, and every byte then raises a step until the cap of
    ''' 100.
    ''' </summary>
    Private ProgessStepSize As Integer = 1
    Private CurrProgress As Integer = 0
    Private _FontWidth As Integer = -1
    Private _FontHeight As Integer = -1
    ''' <summary>
    ''' Current stage of the import. It only changes through SetState, which is what raises
    ''' StateChanged.
    ''' </summary>
    Private _State As eStatus = eStatus.NewObject
    ''' <summary>
    ''' Off-screen bitmap, 640 pixels wide, that SetChar draws characters into and
    ''' PerformPaintAction clears. It starts at 640 x 400, and ScrollUpPaint replaces it with a
    ''' taller one as the page grows. A completed load disposes it, and the next load makes it again
    ''' through InitCanvas.
    ''' </summary>
    Private Canvas As Bitmap = Nothing
    Private _LastFrame As Bitmap = Canvas
    Private DrawingGraphics As Graphics = Nothing
    ''' <summary>
    ''' Set by every draw or clear on Canvas and reset by CreateFrame, so a new frame is cropped
    ''' only when something changed since the last one.
    ''' </summary>
    Private bFrameChanged As Boolean = True
    ''' <summary>
    ''' Set by CancelAnimation. Each load clears it first, and the parse loop checks it after every
    ''' byte and inside escape parameters to stop early.
    ''' </summary>
    Private bCancel As Boolean = False
    ''' <summary>
    ''' Cursor saved by ESC[s. The row is stored without YOffset.
    ''' </summary>
    Private StoreX As Integer = 0
    Private StoreY As Integer = 0
    ''' <summary>
    ''' Parser state: 0 is plain text, 1 is just after ESC, 2 is inside an ESC[ sequence.
    ''' </summary>
    Private AnsiMode As Integer = 0
    Private iLoop2 As Integer = 0
    ''' <summary>
    ''' 100 divided by the index of the last byte, so multiplier * iLoop is the percent done. With
    ''' 2000 as the last index it is 0.05, and byte 1000 gives 50.
    ''' </summary>
    Private multiplier As Double = 0
    Private CurChr As Integer = 0
    ''' <summary>
    ''' Last percent sent through ProgressChanged, so the event fires only when the rounded value
    ''' grows.
    ''' </summary>
    Private iLastPos As Integer = 0
    Private iLastRefresh As Long = 0
    Private bDrawChar As Boolean = False
    Private bEnde As Boolean = False
    ''' <summary>
    ''' Parameters of the current escape sequence, from BuildParams. Index 0 is a placeholder and
    ''' the real parameters start at 1.
    ''' </summary>
    Private aPar() As String = Nothing
    Private sStr As String = ""
    ''' <summary>
    ''' Text of the escape sequence after ESC[, up to and including its final letter.
    ''' </summary>
    Private sEsc As String = ""
    Dim Frame As Bitmap = Nothing
    Dim _RunsInBackGround As Boolean = False
    Private _bHasSauce As Boolean = False
    Private _FileName As String = ""
    Private _BPS As Single = 14400
    Private _FPS As Single = 30
    Private _CreateFrames As Boolean = False
    Private _MaxX As Integer = 80
    Private _CanSave As Boolean = True

#End Region

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Each constructor sets the width, clears the cancel flag and calls InitCanvas, so Canvas,
    ''' _LastFrame and DrawingGraphics exist before any drawing. The third constructor also takes a
    ''' screen page to expose through ScreenCanvas.
    ''' </summary>
    Public Sub New()
        AVICreatedSuccessfully = False
        maxX = 80
        bCancel = False
        InitCanvas()
    End Sub
    Public Sub New(ByVal w As Integer)
        AVICreatedSuccessfully = False
        maxX = w
        bCancel = False
        InitCanvas()
    End Sub
    Public Sub New(ByVal c As IScreenCharPage, Optional w As Integer = 80)
        AVICreatedSuccessfully = False
        maxX = w
        _ScreenCanvas = c
        bCancel = False
        InitCanvas()
    End Sub

    ''' <summary>
    ''' Decides whether ANSI text moves the cursor in ways that suggest animation. f is read as a
    ''' file when such a file exists; otherwise it is taken as the text itself. The result is True
    ''' when the first pattern, for cursor-down or save/restore sequences, is found, or when both an
    ''' absolute position sequence and a relative up, down or left move are found. Each search
    ''' counts as a hit when Instr returns a position above zero.
    ''' </summary>
    Public Shared Function isAnsiAni(ByVal f As String) As Boolean
        Dim str As String = ""
        If IO.File.Exists(f) Then
            str = IO.File.ReadAllText(f)
        Else
            str = f
        End If
        isAnsiAni = (RentaZa.Data.StringExtensions.Instr(str, 1, "/(\u001B\[\d*B)|(\u001B\[[us])/g", CompareMethod.Binary) > 0) Or
            ((RentaZa.Data.StringExtensions.Instr(str, 1, "/(\u001B\[\d+;\d+[Hf])/g", CompareMethod.Binary) > 0) And (RentaZa.Data.StringExtensions.Instr(str, 1, "/(\u001B\[\d*[ABD])/g", CompareMethod.Binary) > 0))
        str = ""
    End Function
    ''' <summary>
    ''' Reads the file and passes the bytes to LoadAnsi, returning its metadata. When the file does
    ''' not exist nothing is parsed and Nothing is returned, but FileName and the LoadFile state are
    ''' set either way.
    ''' </summary>
    Public Function Load(ByVal sFile As String, Optional oCanvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        Dim aFile() As Byte
        bCancel = False
        FileName = sFile
        Dim os As SauceMeta = Nothing
        SetState(eStatus.LoadFile)
        If IO.File.Exists(sFile) Then
            aFile = BinFunctions.ReadBinaryFile(sFile)
            os = LoadAnsi(aFile)
        End If
        Return os
    End Function
    Public Function Load(ByVal aFile() As Byte, Optional oCanvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        ' Without a canvas the data is read into a page of its own (ScreenCanvas). The result is
        ' the canvas's oSauce, which is Nothing when the data had no SAUCE record.
        If oCanvas Is Nothing Then Return LoadAnsi(aFile)

        ' With a canvas, the bytes go through the full parser below under the name New.ANS, and
        ' the oSauce that the parser sets on the canvas is returned.
        bCancel = False
        FileName = "New.ANS"
        SetState(eStatus.LoadFile)
        Load(oCanvas, aFile)
        Return oCanvas.oSauce
    End Function
    ''' <summary>
    ''' Main parser. It reads the data and prepares frame and video output when animation is
    ''' detected. It then walks every byte through the AnsiMode states, writes to ocan.Scr through
    ''' SetChar and raises NewAnsiCommand for each command. The end trims the page, releases the
    ''' drawing surface, builds a video if asked and raises both finish events and the final
    ''' progress. oFile may be a path or a byte array; any other type returns at once.
    ''' </summary>
    Public Sub Load(ByVal ocan As ICanvas, ByVal oFile As Object) Implements IFileFormat.Load
        SetState(eStatus.LoadFile)
        TimeMeassure.RecordStart(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim aFile() As Byte = {}
        Dim i As Long
        Dim fi As String = "NEW.ANS"
        bisAnim = False

        ' A path is tested for animation and sets CreateFrames from that test, so frames are drawn
        ' only for files that move the cursor. Byte input is tested too, but it leaves
        ' CreateFrames as it was.
        If TypeOf (oFile) Is String Then
            fi = oFile
            bisAnim = isAnsiAni(fi)

            CreateFrames = bisAnim Or False

            If IO.File.Exists(fi) Then
                aFile = BinFunctions.ReadBinaryFile(fi)
            End If
        ElseIf TypeOf (oFile) Is Byte() Then
            aFile = oFile
            ' The bytes are turned into text only so that isAnsiAni can search them.
            Dim sStr As String = BinFunctions.ConvertByteArrayToString(aFile, "ascii")
            bisAnim = isAnsiAni(sStr)
        Else
            Exit Sub
        End If

        bCancel = False
        SetState(eStatus.LoadFile)

        Dim data() As Byte = BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, aFile) 'Prepend a Null-byte as the filedata starts at [1], as VB file-operations start at [0]


        FileName = fi
        ' With no canvas nothing is parsed; only FileName has changed.
        If ocan Is Nothing Then Exit Sub
        ocan.FileName = fi
        ocan.oSauce = Nothing
        ' Undo recording is off while the import writes cells. It is turned back on before
        ' PageSaved at the end of a completed load.
        ocan.Scr.trapUndo = False
        ' The cell size and palette come from the canvas, so the frame bitmap uses the same glyph
        ' size and colours as the canvas.
        _FontWidth = ocan.FontSize.Width
        _FontHeight = ocan.FontSize.Height

        Colors = ocan.CustomPal
        AVICreatedSuccessfully = False


        ' Video preparation needs both animation and an output name. The frame folder defaults to
        ' ANSIToVideoTemp under the system temp path and is created, or emptied, so that frame
        ' files from an earlier run cannot mix with the new numbering. Files that fail to delete
        ' are left in place.
        If bisAnim Then
            If AVIFileName <> "" Then
                If TempVideoFolder = "" Then TempVideoFolder = IO.Path.Combine(IO.Path.GetTempPath, "ANSIToVideoTemp")
                If Not IO.Directory.Exists(TempVideoFolder) Then
                    IO.Directory.CreateDirectory(TempVideoFolder)
                Else
                    For Each f As String In IO.Directory.GetFiles(TempVideoFolder)
                        Try
                            IO.File.Delete(f)
                        Catch ex As Exception
                        End Try
                    Next
                End If
                If CreateAVI Then
                    Try
                    Catch ex As Exception
                        oAVI = Nothing
                    End Try
                ElseIf CreateANIGif Then
                    Try
                    Catch ex As Exception
                        oGif = Nothing
                    End Try
                End If
            End If
        End If
        ' The page width follows maxX, so the canvas wraps at the same column as SetChar.
        If ocan.AnsiWidth <> maxX Then ocan.AnsiWidth = maxX
        ' Canvas is Nothing after an earlier completed load released it, so it is made again here.
        ' PreInit then resets all parser state and computes BPF.
        If Canvas Is Nothing Then InitCanvas()
        PreInit()

        i = 0
        If Not data Is Nothing Then
            ' data holds the prepended zero at index 0, so a UBound above 0 means at least one
            ' file byte. The loop index starts at 1 and runs up to and including UBound.
            If UBound(data) > 0 Then        'Are there still data available?
                ProgessStepSize = CInt(Math.Round(data.Length / 100, 0))
                CurrProgress = 0
                RaiseEvent ReportProgress(Me, EventArgs.Empty)
                iLoop = 1
                multiplier = 100 / UBound(data)
                RaiseEvent ProgressChanged(Me, 0)
                SetState(eStatus.ImportFile)
                ' Each pass handles one byte in this order: progress, mode handling, drawing, page
                ' growth, frame output, pause and percent events.
                While iLoop <= UBound(data)
                    ' i is the index where progress last stepped. A new step is raised once
                    ' ProgessStepSize more bytes have passed.
                    If iLoop - i >= ProgessStepSize Then
                        i = iLoop
                        CurrProgress += 1
                        If CurrProgress > 100 Then CurrProgress = 100
                        RaiseEvent ReportProgress(Me, EventArgs.Empty)
                    End If
                    ' bDrawChar starts True. Any mode that consumes the byte as control sets it
                    ' False, so the drawing step below skips it.
                    bDrawChar = True
                    CurChr = data(iLoop)
                    ' A zero byte makes the loop read the byte after it in its place. On the last
                    ' byte the loop stays on the zero itself.
                    If CurChr = 0 Then 'escape spacer
                        iLoop += If(iLoop = UBound(data), 0, 1)
                        CurChr = data(iLoop)
                    End If
                    Select Case AnsiMode
                        Case 0
                            Select Case CurChr
                                ' ESC switches to mode 1 and is not drawn.
                                Case 27 'Escape Character
                                    AnsiMode = 1
                                    bDrawChar = False
                                ' 26 is the DOS end-of-file mark and 83 is "S"; either may begin a
                                ' SAUCE record. With 26 the five bytes after it are compared, with
                                ' 83 the five starting at it, and iDoshardspc shifts the window by
                                ' one. The bound check makes sure a whole record still lies ahead.
                                ' Example: 26 at index 500 compares 501 to 505; on a match iLoop
                                ' moves to 501, and GetFromByteArray reads from there and returns
                                ' the index to continue at.
                                Case 26, 83
                                    Dim iDoshardspc As Integer = If(CurChr = 83, 1, 0)
                                    If UBound(data) >= iLoop + SauceMeta.RecordLength - iDoshardspc Then 'test for EOF
                                        sStr = ""
                                        For iLoop2 = 1 - iDoshardspc To 5 - iDoshardspc
                                            sStr += Chr(data(iLoop + iLoop2))
                                        Next
                                        If sStr = "SAUCE" Then
                                            bDrawChar = False
                                            ocan.oSauce = New SauceMeta
                                            iLoop += (1 - iDoshardspc)
                                            iLoop = ocan.oSauce.GetFromByteArray(data, iLoop)
                                            ' An "S" that starts no record stays drawable, and an
                                            ' unmatched 26 is skipped by the drawing step.
                                            bHasSauce = True
                                        End If
                                    End If
                            End Select
                        Case 1
                            ' ESC followed by [ opens a control sequence. Any other byte makes
                            ' SetChar draw the ESC itself as a glyph. SetChar returns True for
                            ' every move to the right, so the Else branch runs and the current
                            ' byte is then drawn as plain text as well.
                            If CurChr = 91 Then
                                AnsiMode = 2
                                bDrawChar = False
                            ElseIf Not SetChar(Chr(27), ocan) Then
                                bDrawChar = False
                            Else
                                bDrawChar = True
                                AnsiMode = 0
                            End If
                        Case 2
                            Dim lTmp = UBound(data)
                            sEsc = Chr(CurChr)
                            ' A digit, ; or ? starts the parameters, which are read until a letter
                            ' ends the sequence, the data ends or an ESC appears. An ESC abandons
                            ' the sequence and returns to mode 1, so that ESC begins the next
                            ' sequence. Each byte read here also counts toward cBPF. When the
                            ' first byte is already a letter, as in ESC[H, this loop is skipped
                            ' and sEsc holds only that letter.
                            If (CurChr >= 48) And (CurChr <= 57) Or (CurChr = 59) Or (CurChr = 63) Then
                                bEnde = False
                                While Not bEnde
                                    iLoop += 1
                                    cBPF += 1
                                    If iLoop > lTmp Then bEnde = True
                                    If Not bEnde Then
                                        CurChr = data(iLoop)
                                        sEsc = sEsc & Chr(CurChr)
                                        If ((CurChr >= 65) And (CurChr <= 90)) Or ((CurChr >= 97) And (CurChr <= 122)) Or (CurChr = 27) Then
                                            bEnde = True
                                        End If
                                    End If
                                    If CurChr = 27 Then
                                        AnsiMode = 1
                                        bDrawChar = False
                                    End If
                                    If bCancel Then bEnde = True
                                End While
                                ' A cancel inside the parameters jumps straight to the end
                                ' handling.
                                If bCancel Then GoTo Ende
                            End If
                            ' Only a sequence that ended on a letter is executed. CurChr is now
                            ' that final letter and selects the command.
                            If AnsiMode = 2 Then
                                aPar = BuildParams(sEsc)
                                ' iParCount is the number of parameters, because aPar(0) is the
                                ' placeholder. ESC[H gives 0 and ESC[10;20H gives 2.
                                Dim iParCount As Integer = UBound(aPar)
                                Select Case Chr(CurChr)
                                    Case "A" ' Cursor Up
                                        ' A missing or zero count means one row, and the row never
                                        ' goes above MinY.
                                        If iParCount > 0 Then
                                            iLoop2 = ChkNum(aPar(1))
                                            If iLoop2 = 0 Then iLoop2 = 1
                                        Else
                                            iLoop2 = 1
                                        End If
                                        RaiseEvent NewAnsiCommand(enumAnsiCommands.CursorUp, enumAttributeValueTypes.SingleVal, iLoop2, Nothing, "", Nothing)
                                        Ypos -= iLoop2
                                        If Ypos < MinY Then Ypos = MinY
                                    Case "B" ' Cursor Down
                                        If iParCount > 0 Then
                                            iLoop2 = ChkNum(aPar(1))
                                            If iLoop2 = 0 Then iLoop2 = 1
                                        Else
                                            iLoop2 = 1
                                        End If
                                        ' The count is capped at 25 rows. When the cursor passes
                                        ' the last row, the page grows to include it, and
                                        ' ScrollUpPaint enlarges the frame canvas and moves
                                        ' YOffset so that the window follows. Example: Ypos 30 on
                                        ' a 25-row page gives 31 rows and YOffset 6.
                                        If iLoop2 > 25 Then iLoop2 = 25
                                        RaiseEvent NewAnsiCommand(enumAnsiCommands.CursorDown, enumAttributeValueTypes.SingleVal, iLoop2, Nothing, "", Nothing)
                                        Ypos += iLoop2
                                        If Ypos > ocan.Scr.Height - 1 Then ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1) : LinesUsed = Ypos : ScrollUpPaint(Ypos + 1)
                                    Case "C" ' Cursor Right
                                        If iParCount > 0 Then
                                            iLoop2 = ChkNum(aPar(1))
                                            If iLoop2 = 0 Then iLoop2 = 1
                                        Else
                                            iLoop2 = 1
                                        End If
                                        RaiseEvent NewAnsiCommand(enumAnsiCommands.CursorRight, enumAttributeValueTypes.SingleVal, iLoop2, Nothing, "", Nothing)
                                        ' The column is clamped at maxX. Example: XPos 75 with
                                        ' ESC[10C lands on 80.
                                        If XPos + iLoop2 > maxX Then
                                            XPos = CInt(maxX)
                                        Else
                                            XPos += iLoop2
                                        End If
                                    Case "D" ' Cursor Left
                                        If iParCount > 0 Then
                                            iLoop2 = ChkNum(aPar(1))
                                            If iLoop2 = 0 Then iLoop2 = 1
                                        Else
                                            iLoop2 = 1
                                        End If
                                        RaiseEvent NewAnsiCommand(enumAnsiCommands.CursorLeft, enumAttributeValueTypes.SingleVal, iLoop2, Nothing, "", Nothing)
                                        ' A count of 255 or 225 returns to column MinX on the same
                                        ' row, which is how the ESC[255D at the start of GetBytes
                                        ' output is read. A count larger than the cells before the
                                        ' cursor, Ypos * maxX + XPos, homes the cursor. Otherwise
                                        ' SetChar steps back one cell per count with "-3",
                                        ' wrapping to the end of the row above, and stops early at
                                        ' the top-left. Example: XPos 2 on row 1 with ESC[5D ends
                                        ' at row 0, column 77.
                                        If iLoop2 = 255 Or iLoop2 = 225 Then
                                            XPos = MinX
                                        Else
                                            If iLoop2 > Ypos * maxX + XPos Then
                                                Ypos = MinY
                                                XPos = MinX
                                            Else
                                                For iStep As Integer = 1 To iLoop2
                                                    If Not SetChar("-3", ocan) Then Exit For
                                                Next
                                            End If
                                        End If
                                    ' Parameters are a 1-based row and column. The row is capped
                                    ' at 25 and added to YOffset; the column is capped at 80 and
                                    ' added to MinX; a missing or zero value means the first row
                                    ' or column. Example: ESC[10;20H with YOffset 6 gives Ypos 15
                                    ' and XPos 19. p passes these values to the event. The clamps
                                    ' after it keep XPos within 0 to maxX - 1 and grow the page
                                    ' when the row lies below it.
                                    Case "H", "f" 'Cursor Position
                                        Dim p As Point = New Point(MinX, MinY)
                                        If iParCount > 0 Then
                                            iLoop2 = ChkNum(aPar(1))
                                            If iLoop2 > 25 Then iLoop2 = 25
                                            Ypos = IIf(iLoop2 > 0, YOffset + (iLoop2 - 1), CInt(MinY))
                                            p.Y = Ypos
                                        Else
                                            Ypos = MinY
                                        End If
                                        If iParCount > 1 Then
                                            iLoop2 = ChkNum(aPar(2))
                                            If iLoop2 > 80 Then iLoop2 = 80
                                            XPos = IIf(iLoop2 > 0, MinX + (iLoop2 - 1), CInt(MinX))
                                            p.X = XPos
                                        Else
                                            XPos = MinX
                                        End If
                                        RaiseEvent NewAnsiCommand(enumAnsiCommands.SetCursorPos, enumAttributeValueTypes.Position, -1, p, "", Nothing)
                                        If Ypos < MinY Then Ypos = MinY
                                        If XPos > maxX - 1 Then XPos = CInt(maxX - 1)
                                        If XPos < MinX Then XPos = MinX
                                        If Ypos > ocan.Scr.Height - 1 Then ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1) : LinesUsed = Ypos : ScrollUpPaint(Ypos + 1)
                                    Case "J" ' Clear Screen
                                        ' Erase in display: 0 clears from the cursor to the end of
                                        ' the page, 1 from the top to the cursor, and 2 the whole
                                        ' page, then homes the cursor. Each cleared line changes
                                        ' both in ocan.Scr and, through PerformPaintAction, on the
                                        ' frame canvas.
                                        Dim ii As Integer = 0
                                        If iParCount > 0 Then ii = ChkNum(aPar(1))
                                        Select Case ii
                                            Case 0
                                                ' Clear Screen from Cursor on
                                                RaiseEvent NewAnsiCommand(enumAnsiCommands.EraseToEOS, enumAttributeValueTypes.Position, -1, New Point(XPos, Ypos), "", Nothing)
                                                ocan.Scr.ClearLineFromCursor(Ypos, XPos, Nothing)
                                                PerformPaintAction(PaintAction.ClearLineFromCursor, XPos, Ypos, ocan.Scr.Width, ocan.Scr.Height)
                                                'rest
                                                If Ypos < ocan.Scr.Height - 1 Then
                                                    For iLine As Integer = Ypos + 1 To ocan.Scr.Height - 1
                                                        ocan.Scr.ClearLine(iLine, Nothing)
                                                        PerformPaintAction(PaintAction.ClearLine, XPos, iLine, ocan.Scr.Width, ocan.Scr.Height)
                                                    Next
                                                End If
                                            Case 1
                                                ' Clear Screen to Cursor
                                                RaiseEvent NewAnsiCommand(enumAnsiCommands.EraseFromBOS, enumAttributeValueTypes.Position, -1, New Point(XPos, Ypos), "", Nothing)
                                                ocan.Scr.ClearLineToCursor(Ypos, XPos, Nothing)
                                                PerformPaintAction(PaintAction.ClearLineToCursor, XPos, Ypos, ocan.Scr.Width, ocan.Scr.Height)
                                                'rest
                                                If Ypos > MinY Then
                                                    For iLine As Integer = MinY To Ypos - 1
                                                        ocan.Scr.ClearLine(iLine, Nothing)
                                                        PerformPaintAction(PaintAction.ClearLine, XPos, iLine, ocan.Scr.Width, ocan.Scr.Height)
                                                    Next
                                                End If
                                            Case 2 'ESC[2J clear screen
                                                RaiseEvent NewAnsiCommand(enumAnsiCommands.ClearScreen, enumAttributeValueTypes.None, -1, Nothing, "", Nothing)
                                                For iLine As Integer = MinY To ocan.Scr.Height - 1
                                                    ocan.Scr.ClearLine(iLine, Nothing)
                                                    PerformPaintAction(PaintAction.ClearLine, XPos, iLine, ocan.Scr.Width, ocan.Scr.Height)
                                                Next
                                                XPos = MinX
                                                Ypos = MinY
                                        End Select
                                    Case "m" ' font Attr
                                        ' tmpAA collects only the changes made by this one
                                        ' sequence. The event fires when it differs from the last
                                        ' set sent, and oldAnsiAttr then takes its values. A
                                        ' sequence without parameters, ESC[m, resets like ESC[0m.
                                        Dim tmpAA As AnsiAttr = New AnsiAttr
                                        If iParCount = 0 Then
                                            ForeColor = 7 : ocan.Scr.DefaultForeColor = 7
                                            BackColor = 0 : ocan.Scr.DefaultBackColor = 0
                                            Blink = False
                                            Bold = 0
                                            Reversed = False
                                            tmpAA.SetAttribute(enumSetAttribute.Reset, 1)
                                        Else
                                            ' Parameters are applied in order. ANSI colour codes
                                            ' map onto the palette order, in which 1 is blue and 4
                                            ' is red, so 31 gives 4 and 34 gives 1. Bright sets
                                            ' Bold to 8, which SetChar adds to ForeColor:
                                            ' ESC[1;31m draws with 4 + 8 = 12. The screen's
                                            ' default colours follow each change.
                                            For iPar As Integer = 1 To iParCount 'there can be more than 1 paramater
                                                iLoop2 = ChkNum(aPar(iPar))
                                                Select Case iLoop2
                                                    Case 0 'Reset
                                                        ForeColor = 7 : ocan.Scr.DefaultForeColor = 7
                                                        BackColor = 0 : ocan.Scr.DefaultBackColor = 0
                                                        Blink = False
                                                        Bold = 0
                                                        Reversed = False
                                                        tmpAA.SetAttribute(enumSetAttribute.Reset, 1)
                                                    Case 1 ' Bright
                                                        Bold = 8
                                                        ocan.Scr.DefaultForeColor = If(ocan.Scr.DefaultForeColor < 8, ocan.Scr.DefaultForeColor + 8, ocan.Scr.DefaultForeColor)
                                                        tmpAA.SetAttribute(enumSetAttribute.Bold, 1)
                                                    Case 2 ' Dimmed
                                                        Bold = 0
                                                        ocan.Scr.DefaultForeColor = If(ocan.Scr.DefaultForeColor > 7, ocan.Scr.DefaultForeColor - 8, ocan.Scr.DefaultForeColor)
                                                        tmpAA.RemoveBitAttribute(enumSetAttribute.Bold)
                                                    Case 5 ' Blink
                                                        Blink = True
                                                        hasBlinking = True
                                                        tmpAA.SetAttribute(enumSetAttribute.Blink, 1)
                                                    ' Reverse sets foreground 0 and background 7,
                                                    ' whatever the current colours are.
                                                    Case 7 ' Reverse
                                                        ForeColor = 0 : ocan.Scr.DefaultBackColor = 0
                                                        BackColor = 7 : ocan.Scr.DefaultForeColor = 7
                                                        tmpAA.SetAttribute(enumSetAttribute.Reversed, 1)
                                                    Case 22 ' Bold Off
                                                        Bold = 0
                                                        tmpAA.RemoveBitAttribute(enumSetAttribute.Bold)
                                                    Case 25 ' Blink Off
                                                        Blink = False
                                                        tmpAA.RemoveBitAttribute(enumSetAttribute.Blink)
                                                    Case 27 ' Reversed Off
                                                        tmpAA.RemoveBitAttribute(enumSetAttribute.Reversed)
                                                    Case 30 ' Fore Black
                                                        ForeColor = 0 : ocan.Scr.DefaultForeColor = 0
                                                        tmpAA.SetAttribute(enumSetAttribute.ForeColor, 30)
                                                    Case 31 ' Fore Red
                                                        ForeColor = 4 : ocan.Scr.DefaultForeColor = 4
                                                        tmpAA.SetAttribute(enumSetAttribute.ForeColor, 31)
                                                    Case 32 ' Fore Green
                                                        ForeColor = 2 : ocan.Scr.DefaultForeColor = 2
                                                        tmpAA.SetAttribute(enumSetAttribute.ForeColor, 32)
                                                    Case 33 ' Fore Brown
                                                        ForeColor = 6 : ocan.Scr.DefaultForeColor = 6
                                                        tmpAA.SetAttribute(enumSetAttribute.ForeColor, 33)
                                                    Case 34 ' Fore Blue
                                                        ForeColor = 1 : ocan.Scr.DefaultForeColor = 1
                                                        tmpAA.SetAttribute(enumSetAttribute.ForeColor, 34)
                                                    Case 35 ' Fore Magenta
                                                        ForeColor = 5 : ocan.Scr.DefaultForeColor = 5
                                                        tmpAA.SetAttribute(enumSetAttribute.ForeColor, 35)
                                                    Case 36 ' Fore Cyan
                                                        ForeColor = 3 : ocan.Scr.DefaultForeColor = 3
                                                        tmpAA.SetAttribute(enumSetAttribute.ForeColor, 36)
                                                    Case 37 ' Fore White
                                                        ForeColor = 7 : ocan.Scr.DefaultForeColor = 7
                                                        tmpAA.SetAttribute(enumSetAttribute.ForeColor, 37)
                                                    Case 40 ' Back Black
                                                        BackColor = 0 : ocan.Scr.DefaultBackColor = 0
                                                        tmpAA.SetAttribute(enumSetAttribute.BackColor, 40)
                                                    Case 41 ' Back Red
                                                        BackColor = 4 : ocan.Scr.DefaultBackColor = 4
                                                        tmpAA.SetAttribute(enumSetAttribute.BackColor, 41)
                                                    Case 42 ' Back Green
                                                        BackColor = 2 : ocan.Scr.DefaultBackColor = 2
                                                        tmpAA.SetAttribute(enumSetAttribute.BackColor, 42)
                                                    Case 43 ' Back Brown
                                                        BackColor = 6 : ocan.Scr.DefaultBackColor = 6
                                                        tmpAA.SetAttribute(enumSetAttribute.BackColor, 43)
                                                    Case 44 ' Back Blue
                                                        BackColor = 1 : ocan.Scr.DefaultBackColor = 1
                                                        tmpAA.SetAttribute(enumSetAttribute.BackColor, 44)
                                                    Case 45 ' Back Magenta
                                                        BackColor = 5 : ocan.Scr.DefaultBackColor = 5
                                                        tmpAA.SetAttribute(enumSetAttribute.BackColor, 45)
                                                    Case 46 ' Back Cyan
                                                        BackColor = 3 : ocan.Scr.DefaultBackColor = 3
                                                        tmpAA.SetAttribute(enumSetAttribute.BackColor, 46)
                                                    Case 47 ' Back White
                                                        BackColor = 7 : ocan.Scr.DefaultBackColor = 7
                                                        tmpAA.SetAttribute(enumSetAttribute.BackColor, 47)
                                                End Select
                                            Next
                                            If Not tmpAA.Equals(oldAnsiAttr) Then
                                                RaiseEvent NewAnsiCommand(enumAnsiCommands.SetAttributes, enumAttributeValueTypes.Attribute, -1, Nothing, "", tmpAA)
                                                oldAnsiAttr.SetAttributes(tmpAA)
                                            End If
                                        End If
                                    Case "K" 'Clear Line"
                                        ' Erase in line: 0 clears from the cursor to the end of
                                        ' the row, 1 from the start of the row to the cursor, and
                                        ' 2 the whole row. Other values do nothing.
                                        Dim iKod As Integer = 0
                                        If iParCount > 0 Then iKod = ChkNum(aPar(1))
                                        Select Case iKod
                                            Case 0
                                                RaiseEvent NewAnsiCommand(enumAnsiCommands.EraseToEOL, enumAttributeValueTypes.Position, -1, New Point(XPos, Ypos), "", Nothing)
                                                ocan.Scr.ClearLineFromCursor(Ypos, XPos, Nothing)
                                                PerformPaintAction(PaintAction.ClearLineFromCursor, XPos, Ypos, ocan.Scr.Width, ocan.Scr.Height)
                                            Case 1
                                                RaiseEvent NewAnsiCommand(enumAnsiCommands.EraseFromBOL, enumAttributeValueTypes.Position, -1, New Point(XPos, Ypos), "", Nothing)
                                                ocan.Scr.ClearLineToCursor(Ypos, XPos, Nothing)
                                                PerformPaintAction(PaintAction.ClearLineToCursor, XPos, Ypos, ocan.Scr.Width, ocan.Scr.Height)
                                            Case 2 'esc[2k clear line
                                                RaiseEvent NewAnsiCommand(enumAnsiCommands.ClearLine, enumAttributeValueTypes.SingleVal, Ypos, Nothing, "", Nothing)
                                                ocan.Scr.ClearLine(Ypos, Nothing)
                                                PerformPaintAction(PaintAction.ClearLine, XPos, Ypos, ocan.Scr.Width, ocan.Scr.Height)
                                        End Select

                                    Case "s" ' Save Cursor Pos
                                        ' The row is saved relative to YOffset and restored with
                                        ' the YOffset current at restore time, so it lands on the
                                        ' same window row after a scroll. Saved at Ypos 20 with
                                        ' YOffset 0 and restored at YOffset 6, it gives Ypos 26.
                                        StoreX = XPos
                                        StoreY = Ypos - YOffset
                                        RaiseEvent NewAnsiCommand(enumAnsiCommands.SaveCursorPos, enumAttributeValueTypes.Position, -1, New Point(XPos, Ypos), "", Nothing)
                                    Case "u" ' Restore Cursor
                                        XPos = StoreX
                                        Ypos = StoreY + YOffset
                                        RaiseEvent NewAnsiCommand(enumAnsiCommands.RestoreCursorPos, enumAttributeValueTypes.Position, -1, New Point(XPos, Ypos), "", Nothing)
                                    ' A cursor report is only passed on as an event; nothing is
                                    ' written back.
                                    Case "n"
                                        RaiseEvent NewAnsiCommand(enumAnsiCommands.ReportCursorPos, enumAttributeValueTypes.Position, -1, New Point(XPos, Ypos), "", Nothing)
                                    ' Only mode 7, written ?7 or 7, changes LineWrap, because
                                    ' BuildParams keeps the ? with the digits. Other modes are
                                    ' ignored.
                                    Case "h" ' turn Line Wrap on
                                        If iParCount > 0 Then
                                            If (aPar(1) = "?7") Or (aPar(1) = "7") Then
                                                RaiseEvent NewAnsiCommand(enumAnsiCommands.SetDisplayMode, enumAttributeValueTypes.SingleVal, 1, Nothing, "", Nothing)
                                                LineWrap = True
                                            End If
                                        End If
                                    Case "l" ' turn Line Wrap off
                                        If iParCount > 0 Then
                                            If (aPar(1) = "?7") Or (aPar(1) = "7") Then
                                                LineWrap = False
                                                RaiseEvent NewAnsiCommand(enumAnsiCommands.SetDisplayMode, enumAttributeValueTypes.SingleVal, 0, Nothing, "", Nothing)
                                            End If
                                        End If
                                    ' Unknown commands are reported with their letter, code and
                                    ' parameters joined by |, placeholder included. For example,
                                    ' ESC[3z gives "z (122) Params: 0|3".
                                    Case Else
                                        RaiseEvent NewAnsiCommand(enumAnsiCommands.Undefined, enumAttributeValueTypes.StringData, -1, Nothing, Chr(CurChr) & " (" & CurChr.ToString & ") Params: " & Join(aPar, "|").ToString, Nothing)
                                End Select
                                ' After any executed command the parser returns to text mode, and
                                ' the final letter is not drawn.
                                bDrawChar = False
                                AnsiMode = 0
                            End If
                    End Select
                    ' In plain text, LF moves to the start of the next row, and CR and 26 are
                    ' ignored. A tab writes spaces up to the next multiple of 8: XPos 3 writes 5
                    ' spaces and XPos 8 writes 8. Any other byte is drawn through SetChar, which
                    ' also advances and wraps the cursor.
                    If bDrawChar And (AnsiMode = 0) Then
                        Select Case CurChr
                            Case 10
                                Ypos += 1
                                RaiseEvent NewAnsiCommand(enumAnsiCommands.LineBreak, enumAttributeValueTypes.SingleVal, Ypos, Nothing, "", Nothing)
                                XPos = MinX
                                GoTo NextChar
                            Case 13
                                GoTo NextChar
                            Case 26
                                GoTo NextChar
                            Case 9
                                Dim iTabbed As Integer = 8 - XPos Mod 8
                                For iTab As Integer = 1 To iTabbed
                                    RaiseEvent NewAnsiCommand(enumAnsiCommands.WriteChars, enumAttributeValueTypes.StringData, -1, Nothing, " ", Nothing)
                                    SetChar(" ", ocan)
                                Next
                                GoTo NextChar
                        End Select
                        RaiseEvent NewAnsiCommand(enumAnsiCommands.WriteChars, enumAttributeValueTypes.StringData, -1, Nothing, Chr(CurChr), Nothing)
                        SetChar(Chr(CurChr), ocan)
                    End If
NextChar:
                    ' Text, LF or a cursor move may have left the cursor below the last row. The
                    ' page then grows to include that row, and the frame canvas follows.
                    If Ypos > ocan.Scr.Height - 1 Then ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1) : LinesUsed = Ypos : ScrollUpPaint(Ypos + 1)
                    iLoop += 1

                    ' cBPF counts bytes since the last frame. Once it reaches BPF, a frame is
                    ' taken if frames are on and the count restarts. A foreground load repaints
                    ' the canvas and lets the UI run after each frame.
                    cBPF += 1
                    If bCancel Then Exit While
                    If cBPF >= BPF Then
                        If CreateFrames Then
                            CreateFrame()
                            If Not _RunsInBackGround Then
                                ocan.Invalidate()
                                Application.DoEvents()
                            End If
                        End If
                        cBPF = 0
                    End If
                    ' While Pause is True, a foreground load waits in 10 ms sleeps and runs
                    ' DoEvents only when input is waiting, so the UI can still clear Pause.
                    If Not _RunsInBackGround Then
                        If Pause Then
                            While Pause
                                Threading.Thread.Sleep(10)
                                If GetInputState() <> 0 Then
                                    Application.DoEvents()
                                End If
                            End While
                        End If
                    End If
                    ' ProgressChanged fires only when the rounded percent grows, so it is raised
                    ' at most about 100 times per load.
                    If Math.Round(multiplier * iLoop, 0) > iLastPos Then
                        iLastPos = CInt(Math.Round(multiplier * iLoop, 0))
                        RaiseEvent ProgressChanged(Me, iLastPos)
                    End If
                End While
            End If
        End If
Ende:
        ' A cancelled load reports completion, clears the shown frame, sends a Nothing frame,
        ' raises both finish events and returns. Trimming, releasing the drawing surface, video
        ' assembly and PageSaved below are all skipped.
        If bCancel Then
            SetState(eStatus.ImportCompleted)
            If CreateFrames Then
                BackgroundImage = Nothing
                RaiseEvent FrameCreated(Me, Nothing)
                If Not _RunsInBackGround Then
                    ocan.Invalidate()
                    Application.DoEvents()
                End If
            End If
            RaiseEvent LoadFinished(Me, EventArgs.Empty)
            RaiseEvent LoadFinished2(Me, EventArgs.Empty)
            Exit Sub
        End If
        ' A last frame captures whatever changed after the final BPF boundary.
        If CreateFrames Then
            CreateFrame()
            If Not _RunsInBackGround Then
                ocan.Invalidate()
                Application.DoEvents()
            End If
        End If
        ' Trims the screen to the rows actually reached, keeping drawn rows below the cursor.
        ' Example: ending at Ypos 30 on a 50-row screen with nothing drawn below leaves 31 rows.
        Dim iLastRow As Integer = Math.Max(Ypos, CInt(ocan.Scr.LinesUsed(True)) - 1)
        If iLastRow < ocan.Scr.Height - 1 Then
            ocan.Scr.Size = New MySize(ocan.Scr.Width, iLastRow + 1)
        End If
        Try
            ' A later load makes Canvas and DrawingGraphics again through InitCanvas.
            DrawingGraphics.Dispose() : DrawingGraphics = Nothing
            Canvas.Dispose() : Canvas = Nothing
        Catch ex As Exception

        End Try

        ' With no open writer the load counts as complete here. Otherwise the writer handling
        ' below sets ImportCompleted.
        If (oAVI Is Nothing) AndAlso (oGif Is Nothing) Then SetState(eStatus.ImportCompleted)

        ' Clearing BackgroundImage and sending a Nothing frame marks the end of the frame sequence
        ' for listeners.
        If CreateFrames Then
            BackgroundImage = Nothing
            RaiseEvent FrameCreated(Me, Nothing)
            If Not _RunsInBackGround Then
                ocan.Invalidate()
                Application.DoEvents()
            End If
        End If
        ' Video assembly passes the numbered GIFs to ffmpeg.exe in the application folder. The
        ' size is 80 by 25 cells, which is 640 x 400 with an 8 x 16 font. The frame count is
        ' iFramesCount, and the output extension selects the container and codec.
        If (CreateAVI Or CreateANIGif) And (Not AVIFileName = "") Then
            Dim FfMpegExe As String = IO.Path.Combine(GlobalSupport_General.App_Path, "ffmpeg.exe")
            Dim vcw As Integer = _FontWidth * 80
            Dim vch As Integer = _FontHeight * 25
            Dim ff2avi As VideoConverterFFMPEG = New VideoConverterFFMPEG()
            ff2avi.FFMPEGPath = FfMpegExe
            ff2avi.Imagelist = IO.Path.Combine(TempVideoFolder, IO.Path.GetFileNameWithoutExtension(AVIFileName) & "_%05d.GIF")
            ff2avi.Output = AVIFileName
            ff2avi.FPS = FPS
            ff2avi.Numframes = iFramesCount
            ff2avi.VideoHeight = vch
            ff2avi.VideoWidth = vcw
            ' The extension is compared in upper case, so .avi and .AVI both match.
            Select Case IO.Path.GetExtension(AVIFileName).ToUpper
                Case ".AVI"
                    ff2avi.OutFormat = VideoConverterFFMPEG.OutTypes.AVI
                    ff2avi.VCodec = "libxvid"
                Case ".GIF"
                    ff2avi.OutFormat = VideoConverterFFMPEG.OutTypes.GIF
                    ff2avi.VCodec = ""
                Case ".MP4"
                    ff2avi.OutFormat = VideoConverterFFMPEG.OutTypes.MP4
                    ff2avi.VCodec = ""
                Case ".MKV"
                    ff2avi.OutFormat = VideoConverterFFMPEG.OutTypes.MKV
                    ff2avi.VCodec = ""
                Case ".FLV"
                    ff2avi.OutFormat = VideoConverterFFMPEG.OutTypes.FLV
                    ff2avi.VCodec = ""
                Case ".VOB"
                    ff2avi.OutFormat = VideoConverterFFMPEG.OutTypes.VOB
                    ff2avi.VCodec = ""
                Case ".MPG"
                    ff2avi.OutFormat = VideoConverterFFMPEG.OutTypes.MPG
                    ff2avi.VCodec = "mpeg1video"
                Case ".WMV"
                    ff2avi.OutFormat = VideoConverterFFMPEG.OutTypes.WMV
                    ff2avi.VCodec = ""
            End Select
            ' Conversion runs only when the converter reports Ready. The loop then polls every 200
            ' ms, keeping the UI responsive, until ffmpeg finishes or aborts.
            If ff2avi.Status = VideoConverterFFMPEG.ConvStates.Ready Then
                ff2avi.Convert()
                While (ff2avi.Status <> VideoConverterFFMPEG.ConvStates.Aborted) And (ff2avi.Status <> VideoConverterFFMPEG.ConvStates.Finished)
                    Threading.Thread.Sleep(200)
                    Application.DoEvents()
                End While
            End If
            ' The frame files and then the temporary folder are removed. Failures are ignored, and
            ' the folder stays if files remain in it.
            For Each f As String In IO.Directory.GetFiles(TempVideoFolder)
                Try
                    IO.File.Delete(f)
                Catch ex As Exception
                End Try
            Next
            Try
                IO.Directory.Delete(TempVideoFolder)
            Catch ex As Exception
            End Try
            ' The output counts as created only when the file exists with a length above zero. The
            ' state moves to ImportCompleted whether or not this check succeeds.
            Try
                If IO.File.Exists(AVIFileName) Then
                    Dim oInfo As IO.FileInfo = New IO.FileInfo(AVIFileName)
                    If oInfo.Length > 0 Then AVICreatedSuccessfully = True
                    oInfo = Nothing
                End If
            Catch ex As Exception
            Finally
                SetState(eStatus.ImportCompleted)
            End Try
        End If
        ' An open AVI writer gets the same output check before it is disposed, and the state moves
        ' to ImportCompleted even when an exception occurs.
        If Not oAVI Is Nothing Then
            Try
                If IO.File.Exists(AVIFileName) Then
                    Dim oInfo As IO.FileInfo = New IO.FileInfo(AVIFileName)
                    If oInfo.Length > 0 Then
                        AVICreatedSuccessfully = True
                    End If
                    oInfo = Nothing
                End If
                oAVI.Dispose()
            Catch ex As Exception
            Finally
                SetState(eStatus.ImportCompleted)
            End Try
        End If
        ' An open GIF writer is finished and released before the output file is checked the same
        ' way.
        If Not oGif Is Nothing Then
            oGif.Finish()
            oGif = Nothing
            If IO.File.Exists(AVIFileName) Then
                Dim oInfo As IO.FileInfo = New IO.FileInfo(AVIFileName)
                If oInfo.Length > 0 Then
                    AVICreatedSuccessfully = True
                End If
                oInfo = Nothing
            End If
            SetState(eStatus.ImportCompleted)
        End If
        ' Undo recording resumes, PageSaved marks the imported page as the saved state, and
        ' ScreenCanvas now points at it.
        ocan.Scr.trapUndo = True
        ocan.Scr.PageSaved()
        _ScreenCanvas = ocan.Scr
        RaiseEvent LoadFinished(Me, EventArgs.Empty)
        RaiseEvent LoadFinished2(Me, EventArgs.Empty)
        ' Progress is forced to 100 in both progress events, whatever the last step was.
        RaiseEvent ProgressChanged(Me, 100)
        CurrProgress = 100
        RaiseEvent ReportProgress(Me, EventArgs.Empty)
        If Not _RunsInBackGround Then
            ocan.Scr.Refresh()
        End If
        TimeMeassure.RecordEnd(System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Sub
    ''' <summary>
    ''' Called from Load after about BPF bytes and once at the end, when frames are on. If something
    ''' was drawn since the last frame, the canvas is cropped to the 25-row window at YOffset, shown
    ''' as the panel background and sent through FrameCreated as a clone, so listeners own their
    ''' copy while _LastFrame stays in use. iFramesCount grows on every call.
    ''' </summary>
    Private Sub CreateFrame()
        TimeMeassure.RecordStart(System.Reflection.MethodBase.GetCurrentMethod.Name)
        SetState(eStatus.CreateFrame)

        If bFrameChanged Then
            bFrameChanged = False
            SyncLock _LastFrame
                _LastFrame.Dispose()
                _LastFrame = Nothing
                SyncLock Canvas
                    _LastFrame = CutoffFrame(Canvas, YOffset)
                End SyncLock
            End SyncLock
            BackgroundImage = _LastFrame
            If (CreateAVI Or CreateANIGif) And (Not AVIFileName = "") Then
                ' Frame files are numbered with five digits, so frame 7 for out.avi is
                ' out_00007.GIF. This matches the _%05d.GIF pattern given to ffmpeg.
                Dim tempfile As String = IO.Path.Combine(TempVideoFolder, IO.Path.GetFileNameWithoutExtension(AVIFileName) & "_" & Microsoft.VisualBasic.Right("00000" & iFramesCount.ToString, 5) & ".GIF")
                BackgroundImage.Save(tempfile, Imaging.ImageFormat.Gif)
            End If
            If Not oAVI Is Nothing Then
                Try
                Catch ex As Exception
                End Try
            End If
            RaiseEvent FrameCreated(Me, CType(_LastFrame.Clone, Bitmap))
        ElseIf (CreateAVI Or CreateANIGif) And (Not AVIFileName = "") Then
            ' An unchanged frame still saves the current background under the next number. The
            ' sequence then has no gaps, and each frame keeps its place in the video's fixed frame
            ' rate.
            Dim tempfile As String = IO.Path.Combine(TempVideoFolder, IO.Path.GetFileNameWithoutExtension(AVIFileName) & "_" & Microsoft.VisualBasic.Right("00000" & iFramesCount.ToString, 5) & ".GIF")
            BackgroundImage.Save(tempfile, Imaging.ImageFormat.Gif)
        End If
        iFramesCount += 1
        SetState(eStatus.ImportFile)
        TimeMeassure.RecordEnd(System.Reflection.MethodBase.GetCurrentMethod.Name)

    End Sub

    ''' <summary>
    ''' Only sets the flag. The running load stops at its next check and takes the cancel path.
    ''' </summary>
    Public Sub CancelAnimation()
        bCancel = True
    End Sub
    ''' <summary>
    ''' Returns 1 for 0 and the value otherwise: NotZero(0) = 1 and NotZero(5) = 5.
    ''' </summary>
    Public Function NotZero(ByVal iVal As Integer) As Integer
        NotZero = CInt(IIf(iVal = 0, 1, iVal))
    End Function
    ''' <summary>
    ''' Turns a parameter into an Integer, giving 0 for Nothing, blank or non-numeric text. The
    ''' cursor commands then treat 0 as a count of 1.
    ''' </summary>
    Public Function ChkNum(ByVal iVal As Object) As Integer

        If (Trim(CStr(iVal)) <> "") And Not iVal Is Nothing And IsNumeric(iVal) Then
            ChkNum = CInt(iVal)
        Else
            ChkNum = 0
        End If

    End Function
    ''' <summary>
    ''' Four hex digits, left-padded with zeros: 300 gives 12C and then 012C. Right keeps only the
    ''' last four characters, so 65536, which is 10000 in hex, becomes 0000.
    ''' </summary>
    Public Function UniHex(ByVal iNum As Integer) As String
        UniHex = Microsoft.VisualBasic.Right("0000" & Decimal2BaseN(iNum, 16), 4)
    End Function
    ''' <summary>
    ''' Builds the digits least significant first by repeated Mod and division, then reverses them.
    ''' 300 in base 16 yields C, 2 and 1, so C21 reversed is 12C. Digits of 10 and above become
    ''' letters starting at A. The Do loop runs at least once, so 0 gives 0.
    ''' </summary>
    Public Function Decimal2BaseN(ByVal value As Integer, ByVal outBase As Integer) As String
        Dim basetext As String = ""
        Dim iBase As Integer = outBase
        Dim iDeci As Integer = value
        Dim HexVal
        Do
            HexVal = iDeci Mod iBase
            iDeci = CInt(Math.Floor(iDeci / iBase))
            If HexVal >= 10 Then HexVal = CStr(Chr((65 + (HexVal - 10))))
            basetext &= HexVal
        Loop While iDeci <> 0
        Decimal2BaseN = StrReverse(basetext)
    End Function

#End Region

#Region "unused private fuctions"

    ''' <summary>
    ''' Adds the finished frame to the framequeue
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <remarks></remarks>
    Private Sub FinishFrame(ByVal frm As Drawing.Bitmap)
        ' Frames is a concurrent queue, so a frame can be queued here while another thread takes
        ' frames from it.
        Frames.Enqueue(frm)
        bAnimationRunning = True
        Invalidate()
    End Sub
#End Region

#Region "Privates"

    ''' <summary>
    ''' Index of the byte being parsed. Like the cursor and colour fields below, it is public, and
    ''' PreInit resets the parser fields at each load.
    ''' </summary>
    Public iLoop As Integer = 0
    ''' <summary>
    ''' Lowest column and row the cursor may reach. Cursor moves, clears and wraps clamp against
    ''' them.
    ''' </summary>
    Public MinX As Integer = 0
    Public MinY As Integer = 0
    ''' <summary>
    ''' Folder for the frame GIFs. It is set to a folder under the system temp path on the first
    ''' video load that finds it empty.
    ''' </summary>
    Public TempVideoFolder As String = ""
    ''' <summary>
    ''' ForeColor and BackColor are palette indexes for new characters. Bold is 0 or 8 and is added
    ''' to ForeColor when a character is written.
    ''' </summary>
    Public ForeColor As Byte = 7
    Public BackColor As Byte = 0
    ''' <summary>
    ''' Set by ESC[?7h and cleared by ESC[?7l.
    ''' </summary>
    Public LineWrap As Boolean = True
    Public Blink As Boolean = False
    Public Bold As Byte = 0
    Public Reversed As Boolean = False
    ''' <summary>
    ''' Result of isAnsiAni for the data of the current or last load.
    ''' </summary>
    Public bisAnim As Boolean = False
    ''' <summary>
    ''' Row index the page last grew to during the load.
    ''' </summary>
    Public LinesUsed As Integer = -1
    Public hasBlinking As Boolean = False
    Public BlinkCount As Long = 0

    Public Frames As Concurrent.ConcurrentQueue(Of Bitmap) = New Concurrent.ConcurrentQueue(Of Bitmap)()
    ''' <summary>
    ''' Bytes per frame, computed by PreInit from BPS and FPS.
    ''' </summary>
    Public BPF As Single = 0
    ''' <summary>
    ''' Cursor column and row, 0-based after PreInit. Ypos counts rows of the whole page, not of the
    ''' 25-row window.
    ''' </summary>
    Public XPos As Integer = 1
    Public Ypos As Integer = 1
    Public bAnimationRunning As Boolean = False
    Public iFramesCount As Integer = 0
    ''' <summary>
    ''' Bytes counted since the last frame boundary, including bytes read inside escape parameters.
    ''' </summary>
    Public cBPF As Integer = 0
    ''' <summary>
    ''' Set from outside to hold a foreground load in its wait loop until it is cleared.
    ''' </summary>
    Public Pause As Boolean = False

#End Region 'unused



#Region "ANS FileTypeIO"

    Private _AVICreatedSuccessfully As Boolean
    ''' <summary>
    ''' Which part of a row PerformPaintAction fills.
    ''' </summary>
    Private Enum PaintAction
        ClearLine = 0
        ClearLineToCursor = 1
        ClearLineFromCursor = 2
    End Enum


    ''' <summary>
    ''' Raises StateChanged only on a real change, so repeated calls with the same value, such as
    ''' the repeated LoadFile calls in Load, stay silent.
    ''' </summary>
    Private Sub SetState(ByVal newState As eStatus)
        If Not newState.Equals(_State) Then
            _State = newState
            RaiseEvent StateChanged(Me, _State)
        End If
    End Sub
    ''' <summary>
    ''' Makes a 640 x 400 ARGB canvas, which is 80 x 25 cells with an 8 x 16 font. Smoothing and
    ''' pixel offset are off and compositing is set to HighSpeed so glyphs stay pixel-exact, and the
    ''' canvas is cleared to black. _LastFrame gets a copy so that it is not Nothing when
    ''' CreateFrame or ScrollUpPaint lock and dispose it.
    ''' </summary>
    Private Sub InitCanvas()
        Canvas = New Bitmap(640, 400, Imaging.PixelFormat.Format32bppArgb)
        _LastFrame = CType(Canvas.Clone, Bitmap)
        DrawingGraphics = Graphics.FromImage(Canvas)
        DrawingGraphics.CompositingMode = CompositingMode.SourceOver
        DrawingGraphics.SmoothingMode = SmoothingMode.None
        DrawingGraphics.PixelOffsetMode = PixelOffsetMode.None
        DrawingGraphics.CompositingQuality = CompositingQuality.HighSpeed
        DrawingGraphics.Clear(Color.Black)
    End Sub
    Private Sub DumpFrame()

    End Sub

    ''' <summary>Inits all data for import / loading</summary>
    Private Sub PreInit()
        SetState(eStatus.PrepareImport)

        StoreX = 0
        StoreY = 0
        AnsiMode = 0
        iLastPos = 0
        iLastRefresh = 0
        CurChr = 0
        iLoop2 = 0
        aPar = Nothing
        Frame = Nothing
        bDrawChar = False
        bEnde = False
        sStr = ""
        sEsc = ""
        multiplier = 0
        hasBlinking = False
        Frames = New Concurrent.ConcurrentQueue(Of Bitmap)
        ' Example: BPS 2400 and FPS 30 give Floor(2400 / 8 / 30) * 2 = 20 bytes per frame.
        BPF = Math.Floor((BPS / 8 / FPS)) * 2
        XPos = 0
        Ypos = 0
        iFramesCount = 0
        cBPF = 0
        LinesUsed = 0
        YOffset = 0
    End Sub

    ''' <summary>
    ''' Returns a 640 x 400 copy of the window. A canvas taller than 400 pixels is cut starting at
    ''' yoff rows, which is yoff * _FontHeight pixels: YOffset 6 with a 16-pixel font takes pixels
    ''' 96 to 495. A canvas of 400 pixels or less is cloned whole. Either way the result is a new
    ''' bitmap owned by the caller.
    ''' </summary>
    Function CutoffFrame(ByVal bm As Bitmap, ByVal yoff As Integer) As Bitmap
        TimeMeassure.RecordStart(System.Reflection.MethodBase.GetCurrentMethod.Name)

        If bm Is Nothing = False Then
            If bm.Height > 400 Then

                Dim b2 As Bitmap = New Bitmap(640, 400)
                Dim cg As Graphics = Graphics.FromImage(b2)
                cg.Clear(Color.Black)
                Dim src As Rectangle = New Rectangle(0, (yoff * _FontHeight), 640, 400)
                Dim dst As Rectangle = New Rectangle(0, 0, 640, 400)
                cg.DrawImage(bm, dst, src, GraphicsUnit.Pixel)

                cg.Dispose()
                cg = Nothing
                TimeMeassure.RecordEnd(System.Reflection.MethodBase.GetCurrentMethod.Name)
                Return b2
            End If
        End If

        TimeMeassure.RecordEnd(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Return CType(bm.Clone, Bitmap)
    End Function

    ''' <summary>
    ''' Repeats a screen clear on the frame canvas and does nothing when frames are off. It fills
    ''' with the current background colour: a whole row, from the cursor column to the end of the
    ''' row, or from the row start up to but not including the cursor column. Example with 8-pixel
    ''' cells: clearing from column 10 on an 80-column row starts at pixel 80 and spans 71 cells.
    ''' </summary>
    Private Sub PerformPaintAction(ByVal act As PaintAction, ByVal Px As Integer, Py As Integer, w As Integer, h As Integer)
        If Not CreateFrames Then Exit Sub
        TimeMeassure.RecordStart(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Select Case act
            Case PaintAction.ClearLine
                SyncLock DrawingGraphics
                    Using br As SolidBrush = New SolidBrush(Colors(BackColor))
                        DrawingGraphics.FillRectangle(br, New Rectangle(0, (Py * _FontHeight), (maxX * _FontWidth), _FontHeight))
                        br.Dispose()
                    End Using
                End SyncLock
                bFrameChanged = True
            Case PaintAction.ClearLineFromCursor
                SyncLock DrawingGraphics
                    Using br As SolidBrush = New SolidBrush(Colors(BackColor))
                        DrawingGraphics.FillRectangle(br, New Rectangle((Px * _FontWidth), (Py * _FontHeight), ((maxX - Px + 1) * _FontWidth), _FontHeight))
                        br.Dispose()
                    End Using
                End SyncLock
                bFrameChanged = True
            Case PaintAction.ClearLineToCursor
                SyncLock DrawingGraphics
                    Using br As SolidBrush = New SolidBrush(Colors(BackColor))
                        DrawingGraphics.FillRectangle(br, New Rectangle(0, (Py * _FontHeight), (Px * _FontWidth), _FontHeight))
                        br.Dispose()
                    End Using
                End SyncLock
                bFrameChanged = True
        End Select
        TimeMeassure.RecordEnd(System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Sub

    ''' <summary>
    ''' Grows the drawing canvas to h text rows and keeps its content at the top. Past row 24,
    ''' YOffset is set so the last 25 rows form the visible window: h = 31 gives YOffset 6, showing
    ''' rows 6 to 30. The old canvas becomes _LastFrame. When frames are off only YOffset is set.
    ''' </summary>
    Private Sub ScrollUpPaint(ByVal h As Integer)
        If Ypos > 24 Then YOffset = h - 25
        If Not CreateFrames Then Exit Sub
        TimeMeassure.RecordStart(System.Reflection.MethodBase.GetCurrentMethod.Name)
        SyncLock _LastFrame
            SyncLock Canvas
                ' The old Graphics draws into the Canvas that is disposed below, so it is released
                ' first.
                If DrawingGraphics IsNot Nothing Then DrawingGraphics.Dispose() : DrawingGraphics = Nothing
                _LastFrame.Dispose() : _LastFrame = Nothing
                _LastFrame = CType(Canvas.Clone, Bitmap)
                ' A height of 0 or less still gives a 1-row canvas, because a Bitmap needs a
                ' positive height.
                If h <= 0 Then h = 1
                Canvas.Dispose()
                Canvas = Nothing
                Canvas = New Bitmap(640, (h * _FontHeight), Imaging.PixelFormat.Format32bppArgb)
                DrawingGraphics = Graphics.FromImage(Canvas)
                DrawingGraphics.CompositingMode = CompositingMode.SourceOver
                DrawingGraphics.SmoothingMode = SmoothingMode.None
                DrawingGraphics.PixelOffsetMode = PixelOffsetMode.None
                DrawingGraphics.CompositingQuality = CompositingQuality.HighSpeed
                DrawingGraphics.Clear(Color.Black)
                ' The old image is copied unscaled at the top, so drawn rows keep their pixel
                ' positions and the new rows below stay black.
                DrawingGraphics.DrawImageUnscaled(_LastFrame, New Point(0, 0))
            End SyncLock
        End SyncLock
        TimeMeassure.RecordEnd(System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Sub
    ''' <summary>
    ''' Splits the sequence text into parameters at every character that is not a digit or ?. Index
    ''' 0 of the result is "0" and the parameters start at 1, so UBound is the parameter count.
    ''' "1;31m" gives {"0","1","31"}, "1;m" gives {"0","1",""} and a lone "m" gives {"0"}. ChkNum
    ''' later turns empty entries into 0.
    ''' </summary>
    Public Function BuildParams(ByVal str As String) As String()
        TimeMeassure.RecordStart(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim h As String = ""
        Dim lCount2 As Integer = 0
        Dim sTmp As String = str
        Dim j As Integer = 0
        Dim bDies As Boolean
        Dim kAttr() As String = {CStr(0)}
        If sTmp.Length > 1 Then
            While sTmp.Length > 0
                lCount2 = 0
                h = ""
                bDies = False
                ' Digits and ? are collected into h. The first other character ends the parameter
                ' and is consumed with it, so the next pass starts after the separator.
                While (Not bDies) And (lCount2 < sTmp.Length)
                    If ((Asc(Mid$(sTmp, (lCount2 + 1), 1)) >= 48) And
                        (Asc(Mid$(sTmp, (lCount2 + 1), 1)) <= 57)) Or
                        (Asc(Mid$(sTmp, (lCount2 + 1), 1)) = 63) Then
                        h = h & Mid$(sTmp, (lCount2 + 1), 1)
                        lCount2 += 1
                    Else
                        lCount2 += 1
                        bDies = True
                    End If
                    If lCount2 >= sTmp.Length Then bDies = True
                End While
                If lCount2 > 0 Then
                    sTmp = Microsoft.VisualBasic.Right(sTmp, sTmp.Length - lCount2)
                End If
                j += 1
                ReDim Preserve kAttr(j)
                kAttr(j) = h
            End While
        End If
        TimeMeassure.RecordEnd(System.Reflection.MethodBase.GetCurrentMethod.Name)
        BuildParams = kAttr
    End Function
    ''' <summary>
    ''' Writes the Char to Canvas (ByREF) / sets appropriate Attribute. Forces a full screen buildfromcanvas() if screen has to scroll up.
    ''' </summary>
    ''' <param name="sChar">Char to be used in setChar</param>
    ''' <param name="can">Canvas to draw on / write to</param>
    ''' <returns>True if successful, false if Setchar didn't performed any operation, and increments coordinates</returns>
    Public Function SetChar(ByVal sChar As String, ByRef can As ICanvas) As Boolean
        TimeMeassure.RecordStart(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim ilastXPos As Integer = XPos
        Dim ilastYPos As Integer = Ypos
        Dim bMoveRight As Boolean = (sChar <> "-3")
        Dim iReturn As Boolean = True
        ' Cells are written only for columns MinX to maxX - 1. Outside that range the cursor still
        ' moves.
        If (XPos >= MinX) And (XPos < maxX) Then
            ' "-1" writes a space (code 32), "-2" writes nothing and "-3" moves back. Any other
            ' one-character string writes its code with colour ForeColor + Bold, draws onto the
            ' frame canvas when frames are on and copies the blink flag. Longer strings write
            ' nothing.
            Select Case sChar
                Case "-1" 'space I presume
                    can.Scr(XPos, Ypos).Update(32, CByte(ForeColor + Bold), BackColor)
                Case "-2" 'ignore
                Case "-3" ' CursorBack (BS) 
                    bMoveRight = False
                Case Else
                    If sChar.Length = 1 Then
                        can.Scr(XPos, Ypos).Update(CByte(Asc(sChar)), CByte(ForeColor + Bold), BackColor)
                        If CreateFrames Then
                            SyncLock DrawingGraphics
                                can.DrawChar(DrawingGraphics, New Point(XPos, Ypos), CByte(Asc(sChar)), CByte(ForeColor + Bold), BackColor)
                            End SyncLock
                            bFrameChanged = True
                        End If
                        can.Scr(XPos, Ypos).Blink = Blink
                    End If
            End Select
        End If
        ' Moving right past maxX - 1 wraps to MinX on the next row, growing the page and the frame
        ' canvas when that row is new. With maxX 80, writing at column 79 leaves XPos 0 on the
        ' next row.
        If bMoveRight Then
            XPos += 1
            If XPos > maxX - 1 Then
                Ypos += 1
                XPos = MinX
                If Ypos > can.Scr.Height - 1 Then
                    can.Scr.Size = New MySize(can.Scr.Width, Ypos + 1)
                    LinesUsed = Ypos
                    ScrollUpPaint(Ypos + 1)
                End If
            End If
            Return iReturn
        End If
        ' Moving back past MinX goes to the last column of the row above. On the top row the
        ' cursor stays at MinX, MinY and the call returns False, which ends an ESC[nD loop early.
        XPos -= 1
        If XPos < MinX Then
            Ypos -= 1
            If Ypos < MinY Then
                Ypos = MinY
                XPos = MinX
                iReturn = False
            Else
                XPos = maxX - 1
            End If
        End If
        Return iReturn
    End Function
#End Region

#Region "Half unused"

    ''' <summary>
    ''' Builds the bytes first, then replaces any existing file. A failure to delete or write
    ''' returns False.
    ''' </summary>
    Public Function SaveFile(ByVal ocan As ICanvas, ByVal sFile As String, Optional ByVal opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        Dim bs() As Byte = GetBytes(ocan, opt)
        Try
            If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
            IO.File.WriteAllBytes(sFile, bs)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Pauses the global paint timer while exporting and restarts it only if this call paused it.
    ''' UnsavedChanges is put back as it was. The hard space and end marker come from the canvas
    ''' font, and 32 is used as the space.
    ''' </summary>
    Public Function GetBytes(ByVal oCan As ICanvas, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim bPauseTimer As Boolean = GlobalSupport_Variables.oPaintSettings.PauseTimer
        If Not GlobalSupport_Variables.oPaintSettings.PauseTimer Then GlobalSupport_Variables.oPaintSettings.PauseTimer = True
        Dim oldUn As Boolean = oCan.UnsavedChanges
        oCan.UnsavedChanges = False

        Dim x As Long = 80
        ' y is the used line count that goes into the trailer.
        Dim y As Long = oCan.LinesUsed(True)
        Dim aBy() As Byte = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32, opt)

        ' The trailer records the size of the ANSI data without itself, a fixed width of 80 and
        ' the used line count. This changes the page's oSauce, which the file keeps.
        oSauce = oCan.oSauce
        If Not (oSauce Is Nothing) Then
            oSauce.FileSize = aBy.Length
            oSauce.TInfo1 = CShort(x)
            oSauce.TInfo2 = CShort(y)
            aBy = BinFunctions.MergeByteArrays(aBy, oSauce.toByteArray())
        End If
        oCan.UnsavedChanges = oldUn
        If Not bPauseTimer Then GlobalSupport_Variables.oPaintSettings.PauseTimer = False
        Return aBy
    End Function
    Public Function GetBytes(ByVal oScr As IScreenCharPage, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function


    Public Function GetBytes(ByVal oScr As IScreenCharPage, ByVal spcchar As Byte, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function

    ''' <summary>
    ''' Turns the page rows into ANSI text. Each row is written up to its last non-blank cell, runs
    ''' of blank black cells become cursor moves, and output lines are broken before column 79. opt
    ''' chooses the prefix and, with Home, absolute row moves instead of line breaks.
    ''' </summary>
    Public Function GetBytes(ByVal oScr As IScreenCharPage, ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim eOpt As eANSIOption = eANSIOption.None
        If (Not opt Is Nothing) AndAlso TypeOf (opt) Is eANSIOption Then eOpt = CType(opt, eANSIOption)
        Dim lTArr As List(Of Byte) = New List(Of Byte)
        Dim iLineLenCount As Integer = 0
        ' maxRow is the last column index, 79 for 80 columns; maxLine is the last used row.
        Dim maxRow As Integer = 79
        Dim maxLine As Integer = CInt(oScr.LinesUsed(True)) - 1

        Select Case eOpt
            Case eANSIOption.None
                ' A plain export starts with ESC[255D, which the loader reads as a return to
                ' column MinX. Clear first sets a black background and clears the screen, and Home
                ' moves to row 1, column 1.
                lTArr.AddRange(BinFunctions.StringToByteArray(Chr(27) & "[255D"))
            Case eANSIOption.Clear
                lTArr.AddRange(BinFunctions.StringToByteArray((Chr(27) & "[40m" & Chr(27) & "[2J")))
            Case eANSIOption.Home
                lTArr.AddRange(BinFunctions.StringToByteArray((Chr(27) & "[1;1H")))
        End Select

        If maxRow >= 0 And maxLine >= 0 Then
            ' oChar holds the attributes of the cell written last. toANSI receives it as the
            ' previous cell, and it is updated after each output.
            Dim oChar As New ScreenChar
            For iOzLineNum As Integer = 0 To maxLine
                iLineLenCount = 0
                Dim iLposXX As Integer = maxRow
                ' LastChar sets iLposXX to the last cell worth writing, or to -1 for an empty row,
                ' which then writes no cells.
                LastChar(oScr(iOzLineNum), iLposXX, hardspc, endchar, spcchar)
                If iLposXX <> -1 Then

                    For outCharCount As Integer = 0 To iLposXX

                        ' A copy, so the changes below for the output leave the page's cell as it is.
                        Dim outChar As IScreenChar = New ScreenChar(CType(oScr(outCharCount, iOzLineNum), ScreenChar))

                        Dim iOutCharLen As Integer = 1

                        ' A blank on black takes the previous cell's foreground so that it carries
                        ' the same colours as the cell written before it. A hard space is then
                        ' written as a plain space.
                        If (outChar.DosChar = spcchar Or outChar.DosChar = hardspc) And outChar.BackColor = 0 Then
                            outChar.Update(oChar.ForeColor(False), 0)
                        End If

                        If outChar.DosChar = hardspc Then outChar.Update(spcchar)

                        Dim outStr As String = outChar.toANSI(oChar)

                        ' ANSI.SYS CUD2 = COLUMN 41 instead of one
                        If outStr = Chr(spcchar) And outChar.BackColor = 0 And iLineLenCount + 5 < maxRow Then
                            ' A run of more than four blank black cells, counted by NumSpaces,
                            ' becomes ESC[nC, and the loop skips the rest of the run. Ten blanks
                            ' from column 20 give ESC[10C and continue at column 30. A run is only
                            ' tried while more than 5 output places remain before maxRow.
                            Dim nSpaces As Integer = NumSpaces(oScr(iOzLineNum), outCharCount, iLposXX, hardspc, spcchar)
                            If nSpaces > 4 Then
                                outStr = Chr(27) & "[" & CStr(nSpaces) & "C"
                                iOutCharLen = nSpaces
                                outCharCount += (nSpaces - 1)
                            End If
                        End If

                        ' Before the output reaches column 79 the line is broken. CR LF and then
                        ' ESC[A return to the start of the same row (also on row 0, where ESC[A
                        ' first could not move up), and ESC[nC moves back to the column where this
                        ' output starts, so the cells stay on one row while the output line stays
                        ' short.
                        If iLineLenCount + iOutCharLen >= maxRow Then
                            lTArr.AddRange(BinFunctions.StringToByteArray(vbCrLf & Chr(27) & "[A" & Chr(27) & "[" & (outCharCount - iOutCharLen + 1).ToString & "C"))
                            iLineLenCount = 0
                        End If

                        ' iLineLenCount counts the columns covered by the current output line; a
                        ' cursor move counts its full width.
                        iLineLenCount += iOutCharLen

                        lTArr.AddRange(BinFunctions.StringToByteArray(outStr))

                        oChar.Clone(outChar)
                    Next
                End If
                ' With Home, rows before the 25th are followed by an absolute move to the next row
                ' instead of a line break: after row 0 comes ESC[2;1H.
                If opt = eANSIOption.Home And iOzLineNum < 24 Then
                    lTArr.AddRange(BinFunctions.StringToByteArray(Chr(27) & "[" & (iOzLineNum + 2).ToString & ";1H"))
                ElseIf iLposXX <> maxRow Then
                    ' CR LF ends each line, and the loader ignores CR, so it reads as one line
                    ' break. A row ending in column 80 wraps by itself and gets none.
                    lTArr.AddRange({13, 10})
                End If
            Next

        End If
        Return lTArr.ToArray
    End Function
    ''' <summary>
    ''' Scans a row from the right for the last cell whose character is not a space, hard space or
    ''' end marker, or whose background differs from bc. It sets lpos to that index and returns the
    ''' cell. An all-blank row sets lpos to -1 and returns Nothing, and an empty row leaves lpos as
    ''' passed in.
    ''' </summary>
    Private Function LastChar(ByVal al As IScreenCharLine, ByRef lpos As Integer, ByVal hs As Byte, ByVal em As Byte, Optional ByVal spc As Byte = &H20, Optional ByVal bc As Byte = 0) As ScreenChar
        Dim lastC As ScreenChar = Nothing
        For i As Integer = al.Count - 1 To 0 Step -1
            If (al(i).DosChar <> spc) And (al(i).DosChar <> hs) And (al(i).DosChar <> em) _
                Or (al(i).BackColor <> bc) Then
                lpos = i
                lastC = CType(al(i), ScreenChar)
                Exit For
            End If
            If i = 0 Then
                lpos = -1
                Exit For
            End If
        Next i
        Return lastC
    End Function
    ''' <summary>
    ''' Counts blank cells starting at xOffset, which counts as the first. It moves right while
    ''' cells are spaces or hard spaces on black and stops before index maxX. Example: from 10, with
    ''' cells 11 to 16 blank and 17 not, the result is 7.
    ''' </summary>
    Private Function NumSpaces(ByVal al As IScreenCharLine, ByVal xOffset As Integer, ByVal maxX As Integer, ByVal hs As Byte, Optional ByVal spc As Byte = &H20) As Integer
        Dim nSpaces As Integer = 1
        Dim isEnd As Boolean = False
        Dim correctX As Integer = xOffset
        While Not isEnd
            If maxX > correctX + 1 Then
                correctX += 1
                If ((al(correctX).DosChar = spc) Or (al(correctX).DosChar = hs)) And (al(correctX).BackColor = 0) Then
                    nSpaces += 1
                Else
                    isEnd = True
                End If
            Else
                isEnd = True
            End If
        End While
        Return nSpaces
    End Function

#End Region 'unused

#Region "IDisposable Support"


    ''' <summary>
    ''' Sent with a clone of each new frame, and with Nothing when a load ends with frames on.
    ''' </summary>
    Public Event FrameCreated(ByVal Sender As Object, ByVal Frame As Drawing.Bitmap)
    Private disposedValue As Boolean ' Dient zur Erkennung redundanter Aufrufe.

    ' IDisposable
    Protected Shadows Sub Dispose(disposing As Boolean)
        ' When disposing, releases the Graphics and both bitmaps, clears the screen page and drops
        ' the frame queue. disposedValue makes later calls do nothing.
        If Not disposedValue Then
            If disposing Then
                If Me.DrawingGraphics IsNot Nothing Then DrawingGraphics.Dispose()
                If Me.Canvas IsNot Nothing Then Canvas.Dispose()
                If Me._LastFrame IsNot Nothing Then _LastFrame.Dispose()
                If Me.ScreenCanvas IsNot Nothing Then ScreenCanvas.Clear() : ScreenCanvas = Nothing
                If Me.Frames IsNot Nothing = True Then Frames = Nothing
            End If
        End If
        disposedValue = True
    End Sub


    ''' <summary>
    ''' Raised for each parsed command or written character. Depending on att, it carries a single
    ''' value, a position, text or an attribute set.
    ''' </summary>
    Public Event NewAnsiCommand(ByVal t As enumAnsiCommands, ByVal att As enumAttributeValueTypes, ByVal val As Integer, ByVal pos As Drawing.Point, ByVal str As String, ByVal aa As AnsiAttr)
    ''' <summary>
    ''' Carries no value; listeners read CurrentProgress.
    ''' </summary>
    Public Event ReportProgress(ByVal sender As Object, ByVal e As EventArgs)
#Region " IDisposable Support "

    ''' <summary>Dispose- / value-changed Eventhandler declarations</summary>
    Public Event ProgressChanged As IFileFormat.ProgressChangedEventHandler Implements IFileFormat.ProgressChanged
    Public Event LoadFinished As IFileFormat.LoadFinishedEventHandler Implements IFileFormat.LoadFinished
    ''' <summary>
    ''' Raised right after LoadFinished at both exits of a load.
    ''' </summary>
    Public Event LoadFinished2(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised by SetState whenever the import stage changes.
    ''' </summary>
    Public Event StateChanged As IFileFormat.StateChangedEventHandler Implements IFileFormat.StateChanged

#End Region
#End Region
End Class
