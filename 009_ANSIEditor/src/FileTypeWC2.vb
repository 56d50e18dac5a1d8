' Reads and writes text-art pages that use ANSI colour escape codes. The canvas Load scans the
' bytes through a three-state escape parser, draws characters onto the canvas page through SetChar
' and picks up an embedded SAUCE record. The GetBytes overloads turn a page back into characters
' with colour codes and can append SAUCE. The parser keeps the cursor (XPos, Ypos) and the current
' attributes in fields that SetChar and CreateNewLine read, so those must be set before drawing. A
' load that reaches a canvas raises progress and state events and ends with ImportCompleted and
' LoadFinished.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports ANSI_Editor.Bin.BinFunctions
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables


Partial Public Class FileTypeWC2
    Implements IFileFormat

    ''' <summary>
    ''' Set to the canvas page at the end of a canvas load; ChkYPos and toAnsiCanvas work on it.
    ''' </summary>
    Public Property ScreenCanvas As IScreenCharPage = Nothing Implements IFileFormat.ScreenCanvas

    ''' <summary>
    ''' Scan index into the byte array during Load; it is public instance state, not a local.
    ''' </summary>
    Public iLoop As Integer = 0
    Public MinX As Integer = 0 'min x output position
    Public MinY As Integer = 0 'min y output position
    Public Property maxX As Integer = 80 Implements IFileFormat.maxX 'max x output position
    Public ForeColor As Byte = 7 'basic text attributes
    Public BackColor As Byte = 0
    Public LineWrap As Boolean = True
    Public Blink As Boolean = False
    Public Bold As Byte = 0
    Public Reversed As Boolean = False
    ''' <summary>
    ''' Raised in Load and SetChar when the page grows past the cursor while it is taller than 25
    ''' rows, and lowered by SetChar when the cursor moves above it.
    ''' </summary>
    Public Yoffset As Integer = 0
    ''' <summary>
    ''' Cursor column and row where SetChar writes; each canvas load resets them to MinX and MinY.
    ''' </summary>
    Public XPos As Integer = 1
    Public Ypos As Integer = 1

    Private WithEvents _oSauce As New SauceMeta
    Property oSauce As ISauceMeta Implements IFileFormat.oSauce
        Get
            Return _oSauce
        End Get
        Set(value As ISauceMeta)
            _oSauce = value
        End Set
    End Property

    Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce

    Property FileName As String = "" Implements IFileFormat.FileName
    ''' <summary>
    ''' Stays -1 until a canvas load, which sets it to 0 and then to the last row index each time
    ''' the page grows.
    ''' </summary>
    Public LinesUsed As Integer = -1

    Private Colors() As Color
    ''' <summary>
    ''' Percent per scanned byte, 100 divided by the last index: with a last index of 200 it is 0.5,
    ''' so every two bytes add one percent.
    ''' </summary>
    Private multiplier As Double = 0
    ''' <summary>
    ''' Last percent raised; only a higher rounded value raises ProgressChanged again.
    ''' </summary>
    Private iLastPos As Integer = 0

    Event ProgressChanged(sender As IFileFormat, NewValue As Integer) Implements IFileFormat.ProgressChanged
    Event LoadFinished(sender As IFileFormat, e As EventArgs) Implements IFileFormat.LoadFinished
    Event StateChanged(sender As IFileFormat, NewState As eStatus) Implements IFileFormat.StateChanged

    Property FontWidth As Integer = -1 Implements IFileFormat.FontWidth
    Property FontHeight As Integer = -1 Implements IFileFormat.FontHeight


    Private _State As eStatus = eStatus.NewObject
    ReadOnly Property State As eStatus Implements IFileFormat.State
        Get
            Return _State
        End Get
    End Property
    ''' <summary>
    ''' StateChanged fires only on a real change, so calling this again with the current state is
    ''' silent.
    ''' </summary>
    Private Sub SetState(ByVal newState As eStatus)
        If Not newState.Equals(_State) Then
            _State = newState
            RaiseEvent StateChanged(Me, _State)
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        maxX = 80
    End Sub

    ''' <summary>
    ''' w becomes the row width used for wrapping in SetChar, for the canvas width in Load, in
    ''' CreateNewLine and for the full-row test in GetBytes.
    ''' </summary>
    Public Sub New(ByVal w As Integer)
        MyBase.New()
        maxX = w
    End Sub

    ''' <summary>
    ''' A missing file returns Nothing, and of all the state only FileName is changed.
    ''' </summary>
    Public Function Load(ByVal sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        Dim aFile() As Byte
        Dim oSauce As SauceMeta = Nothing

        FileName = sFile
        If File.Exists(sFile) Then
            aFile = ReadBinaryFile(sFile)
            oSauce = LoadWC2(MergeByteArrays(NullByteArray, aFile))
        End If
        Return oSauce
    End Function

    Public Function Load(ByVal aFile() As Byte, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = "New.WC2"
        Return LoadWC2(MergeByteArrays(NullByteArray, aFile))
    End Function

    ''' <summary>
    ''' Draws a path or byte array onto the canvas page, then marks the page saved and raises
    ''' ImportCompleted and LoadFinished.
    ''' </summary>
    Public Sub Load(ocan As ICanvas, oFile As Object) Implements IFileFormat.Load
        SetState(eStatus.LoadFile)
        Dim sFile As String = "NEW.WC2"
        Dim aFile() As Byte
        Dim aRaw() As Byte = {}

        ' Input that is neither a path nor a byte array ends the load with only the LoadFile state
        ' set.
        If TypeOf oFile Is String Then
            sFile = CStr(oFile)
            If File.Exists(sFile) Then
                aRaw = ReadBinaryFile(sFile)
            End If
        Else
            If TypeOf oFile Is Byte() Then
                aRaw = CType(oFile, Byte())
            Else
                Return
            End If
        End If
        SetState(eStatus.LoadFile)
        ' Scanning below starts at index 1 of this merged array.
        aFile = MergeByteArrays(NullByteArray, aRaw)
        FileName = sFile
        ' Without a canvas nothing is drawn and no completion events fire.
        If ocan Is Nothing Then Return

        ocan.FileName = sFile
        ocan.oSauce = Nothing
        ' Undo recording is off while the import writes cell by cell, and it is switched back on
        ' after the loop.
        ocan.Scr.trapUndo = False
        FontWidth = ocan.FontSize.Width
        FontHeight = ocan.FontSize.Height
        Colors = ocan.CustomPal
        ' Forces the canvas to the width this instance wraps at, so drawn rows line up with the
        ' page.
        If ocan.AnsiWidth <> maxX Then ocan.AnsiWidth = maxX

        Dim iChar As Integer = 0
        Dim iSAUCE As String = ""

        ' Attributes return to 7 on 0 with no bold, so a previous load does not colour this one.
        ForeColor = 7
        BackColor = 0
        LineWrap = True
        Blink = False
        Bold = 0
        Reversed = False

        LinesUsed = 0

        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
        XPos = MinX
        Ypos = MinY

        ' An array whose last index is 0 skips the parser, but the page is still trimmed and
        ' completion is still raised.
        If aFile IsNot Nothing AndAlso UBound(aFile) > 0 Then

            iLoop = 1

            SetState(eStatus.ImportFile)

            RaiseEvent ProgressChanged(Me, 0)
            multiplier = 100 / UBound(aFile)
            Dim iCar As Integer
            While iLoop <= UBound(aFile)
                Dim bSend As Boolean = True

                iCar = CInt(aFile(iLoop))

                ' Parser state: 0 is plain text, 1 follows an ESC, 2 follows ESC and '['.
                Select Case iChar
                    Case 0
                        If iCar = 27 Then
                            iChar = 1
                            bSend = False
                        End If
                        ' A SAUCE record may start after a byte 26 or directly at an 'S'. iOffset
                        ' lines up the five-character check: for 26 it reads the next five bytes,
                        ' for 'S' it reads this byte and the next four. The record is only checked
                        ' when enough bytes remain.
                        If iCar = 26 Or iCar = 83 Then
                            Dim iOffset As Integer = CInt(IIf(iCar = 83, 1, 0))
                            If UBound(aFile) >= iLoop + SauceMeta.RecordLength - iOffset Then
                                iSAUCE = ""
                                For t = 1 - iOffset To 5 - iOffset
                                    iSAUCE &= Chr(aFile(iLoop + t))
                                Next
                                If iSAUCE = "SAUCE" Then
                                    bSend = False
                                    ocan.oSauce = New SauceMeta
                                    ' Moves iLoop onto the 'S' so the record reader starts there
                                    ' and returns the index to continue from.
                                    iLoop += (1 - iOffset)
                                    iLoop = ocan.oSauce.GetFromByteArray(aFile, iLoop)
                                    bHasSauce = True
                                End If
                            End If
                        End If

                    ' ESC not followed by '[' draws the ESC byte as a character, returns to state
                    ' 0 and then draws the current byte as plain text.
                    Case 1
                        If iCar = 91 Then
                            iChar = 2
                            bSend = False
                        ElseIf Not SetChar(Chr(27), ocan) Then
                            iLoop = UBound(aFile) + 1
                        Else
                            bSend = True
                            iChar = 0
                        End If

                    Case 2
                        Dim sNum As String
                        Dim lTemp As Integer
                        lTemp = UBound(aFile)

                        sNum = Chr(iCar)
                        ' Digits, ';' and '?' are gathered with the following bytes up to a
                        ' letter, an ESC or the end of the data. A command letter right after '['
                        ' is kept alone in sNum.
                        If iCar >= 48 And iCar <= 57 Or iCar = 59 Or iCar = 63 Then
                            Dim bFinished As Boolean

                            bFinished = False
                            While Not bFinished
                                iLoop += 1
                                If iLoop > lTemp Then
                                    bFinished = True
                                Else
                                    iCar = aFile(iLoop)
                                    sNum &= Chr(iCar)
                                    If (iCar >= 65 And iCar <= 90) Or (iCar >= 97 And iCar <= 122) Or iCar = 27 Then
                                        bFinished = True
                                    End If
                                End If
                                ' An ESC inside the parameters drops the sequence and starts a new
                                ' escape.
                                If iCar = 27 Then
                                    iChar = 1
                                    bSend = False
                                End If
                            End While
                        End If

                        ' Every completed sequence is consumed here and none of its bytes are
                        ' drawn; only 'm' with exactly three parameters changes the attributes.
                        If iChar = 2 Then
                            Dim ilen As Integer
                            Dim sParams() As String
                            sParams = BuildParams(sNum)
                            ilen = UBound(sParams)
                            ' Example: ESC[1;31;44m gives params {"0","1","31","44"}, so ilen is
                            ' 3, Bold becomes 8, ForeColor 4 and BackColor 1, and SetChar then
                            ' writes foreground 12 on background 1.
                            If Chr(iCar) = "m" And ilen = 3 Then
                                Dim iConstant As Integer
                                Dim iBack As Integer
                                Dim iFore As Integer
                                iConstant = ChkNum(sParams(1))
                                iFore = ChkNum(sParams(2))
                                iBack = ChkNum(sParams(3))
                                ' Exactly 0;0;40 resets all attributes, including Blink and
                                ' Reversed, which no other code here sets.
                                If iConstant = 0 And iFore = 0 And iBack = 40 Then
                                    ForeColor = 7
                                    BackColor = 0
                                    Blink = False
                                    Bold = 0
                                    Reversed = False
                                Else
                                    If iConstant = 1 Then
                                        Bold = 8
                                    Else
                                        Bold = 0
                                    End If

                                    ' Maps the ANSI colour order onto the DOS palette order, where
                                    ' red is 4 and blue is 1. Codes outside 30–37 and 40–47 leave
                                    ' that colour unchanged.
                                    Select Case iFore
                                        Case 30
                                            ForeColor = 0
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
                                    End Select
                                    Select Case iBack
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
                                End If
                            End If
                            bSend = False
                            iChar = 0
                        End If
                End Select

                ' A linefeed moves down and back to MinX and grows the page when the cursor passes
                ' the last row. CR and byte 26 are dropped.
                If bSend And iChar = 0 Then
                    Select Case iCar
                        Case 10 'linefeed
                            Ypos += 1
                            If Ypos > ocan.Scr.Height - 1 Then
                                If ocan.Scr.Height > 25 Then Yoffset = Yoffset + (Ypos - ocan.Scr.Height)
                                ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
                                LinesUsed = Ypos
                            End If
                            XPos = MinX
                        Case 13, 26
                            'Do nothing
                        Case Else
                            ' A False from SetChar ends the scan by moving iLoop past the last
                            ' index.
                            If SetChar(Chr(iCar), ocan) = False Then
                                iLoop = UBound(aFile) + 1
                            End If

                    End Select
                End If
                iLoop += 1

                If Math.Round(multiplier * (iLoop), 0) > iLastPos Then
                    iLastPos = CInt(Math.Round(multiplier * (iLoop), 0))
                    RaiseEvent ProgressChanged(Me, iLastPos)
                End If
                ' Processing pending input now and then keeps the window responsive during a long
                ' load.
                If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
            End While
        End If

        ' Shrinks the page to the last row the cursor reached, so unused rows are dropped.
        If Ypos < ocan.Scr.Height - 1 Then ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
        ocan.Scr.trapUndo = True
        ' Marks the freshly loaded page as unchanged.
        ocan.Scr.PageSaved()

        _ScreenCanvas = ocan.Scr
        SetState(eStatus.ImportCompleted)
        RaiseEvent LoadFinished(Me, EventArgs.Empty)
        ocan.Scr.Refresh()
    End Sub

    ''' <summary>
    ''' Splits escape text into digit-and-'?' runs at each other character, one run per element from
    ''' index 1, while index 0 holds "0". Example: "0;30;40m" gives {"0","0","30","40"}, with upper
    ''' bound 3. Adjacent separators give empty runs.
    ''' </summary>
    Public Function BuildParams(ByVal str As String) As String()
        Dim iLoop1 As Integer = 0
        Dim iLoop2 As Integer
        Dim sTemp As String
        Dim bFinished As Boolean
        Dim sTemp2 As String = str
        Dim aTemp(0) As String

        sTemp = ""
        bFinished = False
        aTemp(0) = CStr(0)

        ' Text of one character or less, such as the "m" from ESC[m, returns only the placeholder,
        ' so the upper bound is 0.
        If sTemp2.Length > 1 Then
            While sTemp2.Length > 0
                iLoop2 = 0
                sTemp = ""
                bFinished = False
                While bFinished = False And iLoop2 < sTemp2.Length
                    If (Asc(Mid(sTemp2, iLoop2 + 1, 1)) >= 48 And Asc(Mid(sTemp2, iLoop2 + 1, 1)) <= 57) Or Asc(Mid(sTemp2, iLoop2 + 1, 1)) = 63 Then
                        sTemp &= Mid(sTemp2, iLoop2 + 1, 1)
                        iLoop2 += 1
                    Else
                        iLoop2 += 1
                        bFinished = True
                    End If
                    If iLoop2 >= Len(sTemp2) Then bFinished = True
                End While

                ' Cuts the scanned run and its separator off the front before the next run is
                ' read.
                If iLoop2 > 0 Then
                    sTemp2 = Right(sTemp2, sTemp2.Length - iLoop2)
                End If
                iLoop1 += 1
                ReDim Preserve aTemp(iLoop1)
                aTemp(iLoop1) = sTemp
            End While
        End If
        Return aTemp
    End Function

    ''' <summary>
    ''' Builds a row of maxX spaces in the current attributes (bold adds 8 to the foreground) and
    ''' sets the character code of the last cell to 255.
    ''' </summary>
    Public Function CreateNewLine() As ScreenChar()
        ReDim CreateNewLine(maxX - 1)
        For iLoop As Integer = 0 To maxX - 1
            CreateNewLine(iLoop) = New ScreenChar(32, CByte(ForeColor + Bold), BackColor, Blink, Reversed)
            If iLoop = maxX - 1 Then
                CreateNewLine(iLoop).Update(255)
            End If
        Next
    End Function

    ''' <summary>
    ''' Writes one character at the cursor and moves the cursor forward. Returns False only when a
    ''' backward move would go above MinY, in which case the cursor stays at MinX, MinY.
    ''' </summary>
    Public Function SetChar(sChar As String, ByRef can As ICanvas) As Boolean

        Dim bChangeX As Boolean = True
        Dim bRet As Boolean = True


        ' With XPos outside MinX to maxX - 1 nothing is written and the cursor still advances.
        If XPos >= MinX And XPos < maxX Then
            ' "-1" blanks the cell at the cursor, "-2" writes nothing and moves forward, and "-3"
            ' moves the cursor back.
            If sChar = "-1" Or sChar = "-2" Or sChar = "-3" Then
                Select Case sChar
                    Case "-1"
                        'Del at cursor (delete page character at cursor)
                        can.Scr(XPos, Ypos).Update(CByte(32), CByte(ForeColor + Bold), BackColor)
                    Case "-2"
                        'Backspace
                    Case "-3"
                        'Right delete (left arrow)
                        bChangeX = False
                End Select
            Else
                ' Only the character, the foreground plus Bold and the background are stored;
                ' Blink and Reversed are not passed.
                If sChar.Length = 1 Then can.Scr(XPos, Ypos).Update(CByte(Asc(sChar)), CByte(ForeColor + Bold), BackColor)
            End If
        End If
        If bChangeX = True Then
            XPos += 1
            If XPos > maxX - 1 Then
                Ypos += 1
                ' Wrapping goes to column 0, not MinX.
                XPos = 0
            End If
            ' Grows the page by rows when the cursor passes the bottom, the same way the linefeed
            ' in Load does.
            If Ypos > can.Scr.Height - 1 Then
                If can.Scr.Height > 25 Then Yoffset = Yoffset + (Ypos - can.Scr.Height)
                can.Scr.Size = New MySize(can.Scr.Width, Ypos + 1)
                LinesUsed = Ypos
            End If

            Return bRet 'True
        Else
            ' Moving back from the first column goes to the last column of the row above.
            XPos -= 1
            If XPos < MinX Then
                Ypos -= 1
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    bRet = False
                Else
                    XPos = maxX - 1
                End If
            End If
            ' Keeps Yoffset from lying below the cursor row.
            If Ypos < Yoffset Then Yoffset = Ypos

            Return bRet
        End If
    End Function

    ''' <summary>
    ''' Grows ScreenCanvas so that row Ypos exists; it needs ScreenCanvas to be set by a load first.
    ''' </summary>
    Public Sub ChkYPos()
        If Ypos > Me.ScreenCanvas.Height - 1 Then
            ScreenCanvas.Size = New MySize(ScreenCanvas.Width, Ypos + 1)
        End If
    End Sub

    ''' <summary>
    ''' Turns 0 into 1 and keeps any other value.
    ''' </summary>
    Public Function NotZero(ByVal iVal As Integer) As Integer
        Return CInt(IIf(iVal = 0, 1, iVal))
    End Function

    ''' <summary>
    ''' Blank, Nothing or non-numeric input gives 0, so a missing escape parameter reads as 0.
    ''' </summary>
    Public Function ChkNum(ByVal iVal As Object) As Integer
        If Not Trim(CStr(iVal)) = "" And Not iVal Is Nothing Then
            If IsNumeric(iVal) Then Return CInt(iVal)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Pads the base-16 text to four characters with zeros; longer text keeps only its last four
    ''' characters.
    ''' </summary>
    Public Function UniHex(ByVal iNum As Integer) As String
        Return Right("0000" & Decimal2BaseN(iNum, 16), 4)
    End Function

    ''' <summary>
    ''' Copies the loaded page into the given canvas under a lock on it, with layout suspended while
    ''' the page, height and name change. Without a page it does nothing.
    ''' </summary>
    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        If ScreenCanvas IsNot Nothing Then
            SyncLock scr
                scr.SuspendControlLayout()
                scr.Scr.ResetPage(ScreenCanvas)
                scr.AnsiHeight = ScreenCanvas.Height
                scr.FileName = FileName
                scr.ResumeControlLayout()
            End SyncLock
        End If
    End Sub

    Private _CanSave As Boolean = True
    ReadOnly Property CanSave As Boolean Implements IFileFormat.CanSave
        Get
            Return _CanSave
        End Get
    End Property


    ''' <summary>
    ''' Exports the canvas page with the font's hard-space and end-marker bytes and space as 32,
    ''' then appends the canvas SAUCE record when one exists.
    ''' </summary>
    Public Function GetBytes(oCan As ICanvas, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim bRet() As Byte
        ' The paint timer is paused during export and restarted only if it was running before.
        Dim bPause As Boolean = oPaintSettings.PauseTimer
        If Not oPaintSettings.PauseTimer Then
            oPaintSettings.PauseTimer = True
        End If
        Dim sauceX As Long
        Dim sauceY As Long
        ' The unsaved-changes flag is cleared during export and put back afterwards, so exporting
        ' leaves it as it was.
        Dim bl As Boolean = oCan.UnsavedChanges
        oCan.UnsavedChanges = False
        sauceX = oCan.ColumnsUsed(True)
        sauceY = oCan.LinesUsed(False)

        bRet = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32, opt)
        'Do SAUCE stuff (return ANSi file +SAUCE, SAUCE Is optional)
        oSauce = oCan.oSauce
        ' SAUCE gets the byte length of the text before the record, plus the used columns and
        ' lines.
        If oSauce IsNot Nothing Then

            oSauce.FileSize = bRet.Length
            oSauce.TInfo1 = CShort(sauceX)
            oSauce.TInfo2 = CShort(sauceY)
            bRet = MergeByteArrays(bRet, oSauce.toByteArray)

        End If
        oCan.UnsavedChanges = bl

        If Not bPause Then
            oPaintSettings.PauseTimer = False
        End If
        Return bRet
    End Function

    Public Function GetBytes(oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function

    Public Function GetBytes(oScr As IScreenCharPage, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function

    ''' <summary>
    ''' Walks each used row up to the used column count and writes a colour code wherever the colour
    ''' changes, then the character byte. Each row ends with CR LF unless it is full, and trailing
    ''' spaces are chopped.
    ''' </summary>
    Public Function GetBytes(oScr As IScreenCharPage, hardspc As Byte, endchar As Byte, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim b1() As Byte
        Dim b2() As Byte
        Dim b3() As Byte
        Dim n0() As Object
        Dim n1() As Object
        Dim iX As Integer
        Dim c As Integer
        Dim iFore As Integer = 7
        Dim iBack As Integer = 0
        Dim Fore2 As Integer = 0
        Dim sTemp As String = ""
        Dim sauceY As Long = oScr.LinesUsed(False)
        Dim sauceX As Long = oScr.ColumnsUsed(True)
        Dim bPos As Long
        Dim bPos2 As Long
        Dim ra() As Byte
        Dim r As IScreenChar

        ' Upper bound for the worst case: up to 11 bytes per cell (10-byte colour code plus
        ' character), 2 per row for CR LF, plus 4. For 80 columns and 25 rows that is 22054, so
        ' 22055 bytes.
        ReDim ra((sauceX * sauceY * 11 + sauceY * 2 + 4))
        bPos = 0
        bPos2 = -1

        ' Indexed by the 0–7 colour; the two-byte entries are copied into the b2 template at
        ' offsets 4 and 7.
        n0 = {New Byte() {51, 48}, New Byte() {51, 52}, New Byte() {51, 50}, New Byte() {51, 54}, New Byte() {51, 49}, New Byte() {51, 53}, New Byte() {51, 51}, New Byte() {51, 55}}
        n1 = {New Byte() {52, 48}, New Byte() {52, 52}, New Byte() {52, 50}, New Byte() {52, 54}, New Byte() {52, 49}, New Byte() {52, 53}, New Byte() {52, 51}, New Byte() {52, 55}}
        ' b1 is the fixed code written for colour 7 on 0. b2 is the template whose offset 2 gets
        ' the intensity byte and whose offsets 4 and 7 get the colour pairs.
        b1 = {27, 91, 48, 59, 48, 59, 52, 48, 109}
        b2 = {27, 91, 0, 59, 0, 0, 59, 0, 0, 109}
        sTemp = ""
        For iX = 0 To sauceY - 1
            c = 0
            For ax = 0 To sauceX - 1
                r = oScr.Item(ax, iX)

                'always send SPACE, (LightBar) hardspc, CR, EndMarker
                'chop trailing spaces

                If ax = sauceX - 1 And r.DosChar = spcchar Then
                    ' The last used cell is a space, so output goes back to just after the last
                    ' non-blank character, dropping the run of spaces and any colour codes after
                    ' it. c drops by more than the bytes removed, so this row cannot count as
                    ' full.
                    c -= (bPos - bPos2 + 1)
                    bPos = bPos2 + 1
                    ' A colour code among the dropped bytes is gone too, so the next cell writes one.
                    iBack = -1
                    Exit For
                End If

                ' A hard space, CR or end marker ends the row, and the rest of its cells are not
                ' written.
                If (r.DosChar = hardspc OrElse r.DosChar = 13 OrElse r.DosChar = endchar) Then Exit For

                If r.ForeColor(False) <> iFore Or r.BackColor <> iBack Then
                    iFore = r.ForeColor(False)
                    ' Colours 8–15 are split into intensity (Fore2 = 8) and a 0–7 index for the
                    ' tables.
                    If iFore > 7 Then
                        Fore2 = 8
                        iFore -= 8
                    Else
                        Fore2 = 0
                    End If
                    iBack = r.BackColor
                    If iFore + Fore2 = 7 And iBack = 0 Then
                        WriteBytesToByteArray(ra, b1, bPos)
                        bPos += b1.Length
                    Else
                        ' Works on a copy so the shared template keeps its gaps for later cells.
                        b3 = CType(b2.Clone(), Byte())
                        b3(2) = CByte(IIf(Fore2 = 8, 49, 48))
                        WriteBytesToByteArray(b3, n0(iFore), 4)
                        WriteBytesToByteArray(b3, n1(iBack), 7)
                        WriteBytesToByteArray(ra, b3, bPos)
                        bPos += b2.Length
                    End If
                End If

                ' bPos2 marks the last character that is not blank, after its colour code, so
                ' chopping the trailing spaces keeps it.
                If Not r.DosChar = spcchar And Not r.DosChar = endchar And Not r.DosChar = hardspc Then
                    bPos2 = bPos
                End If
                ra(bPos) = r.DosChar
                bPos += 1
                c += 1

            Next

            ' A row ending in column 80 wraps by itself and gets no CR LF.
            If c <> maxX Then
                ra(bPos) = 13
                ra(bPos + 1) = 10
                bPos += 2
            End If
            ' Points bPos2 at this row's last byte, so chopping in the next row can never cut into
            ' this row.
            bPos2 = bPos - 1


            If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

        Next

        ' Trims the buffer to the bytes written; with no used rows bPos is 0 and the result is
        ' empty.
        ReDim Preserve ra(CInt(bPos - 1))
        Return ra

    End Function

    ''' <summary>
    ''' Builds the bytes outside the Try, so export errors propagate, while errors from deleting or
    ''' writing the file return False.
    ''' </summary>
    Public Function SaveFile(ocan As ICanvas, sFile As String, Optional opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        Dim b() As Byte = GetBytes(ocan, opt)
        Try
            If File.Exists(sFile) Then
                File.Delete(sFile)
            End If
            File.WriteAllBytes(sFile, b)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
