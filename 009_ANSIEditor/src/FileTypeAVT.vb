Imports ANSI_Editor.Bin.BinFunctions
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

' Support Code for the (AV)atar file format.

Public Class FileTypeAVT
    Implements IFileFormat

    Public Property ScreenCanvas As IScreenCharPage = Nothing Implements IFileFormat.ScreenCanvas
    Public Event ProgressChanged(sender As IFileFormat, iPercentComplete As Integer) Implements IFileFormat.ProgressChanged
    Public Event LoadFinished(sender As IFileFormat, e As EventArgs) Implements IFileFormat.LoadFinished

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
    Private WithEvents _oSauce As New SauceMeta
    Public Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce
    Public Property FileName As String = "" Implements IFileFormat.FileName
    Public LinesUsed As Integer = -1 ' No lines used....

    Private Colors() As Drawing.Color
    Private multiplier As Double = 0
    Private iLastPos As Integer = 0

    Public Event StateChanged(sender As IFileFormat, NewState As eStatus) Implements IFileFormat.StateChanged

    Public Property oSauce As ISauceMeta Implements IFileFormat.oSauce
        Get
            Return _oSauce
        End Get
        Set(ByVal value As ISauceMeta)
            ' Any ISauceMeta that is not a SauceMeta throws on this cast.
            _oSauce = CType(value, SauceMeta)
        End Set
    End Property

    ' Allow UI Canvas to reflect real values of Custom FontSize
    Private _FontWidth As Integer = -1
    Public Property FontWidth As Integer Implements IFileFormat.FontWidth
        Get
            Return _FontWidth
        End Get
        Set(ByVal value As Integer)
            _FontWidth = value
        End Set
    End Property

    Private _FontHeight As Integer = -1
    Public Property FontHeight As Integer Implements IFileFormat.FontHeight
        Get
            Return _FontHeight
        End Get
        Set(ByVal value As Integer)
            _FontHeight = value
        End Set
    End Property

    Private _State As eStatus = eStatus.NewObject
    Public ReadOnly Property State As eStatus Implements IFileFormat.State
        Get
            Return _State
        End Get
    End Property

    Private _CanSave As Boolean = True
    Public ReadOnly Property CanSave As Boolean Implements IFileFormat.CanSave
        Get
            Return _CanSave
        End Get
    End Property

    Public Sub New()
        Me.maxX = 80
    End Sub

    Public Sub New(ByVal w As Integer)
        maxX = w
    End Sub

    Private Sub SetState(ByVal newState As eStatus)
        ' StateChanged is raised only when the state actually changes.
        If newState.Equals(_State) Then Exit Sub
        _State = newState
        RaiseEvent StateChanged(Me, _State)
    End Sub

    Public Function Load(ByVal sFile As String, Optional ByVal canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load

        FileName = sFile
        Dim aAnsi() As Byte
        Dim oSauce As SauceMeta = Nothing

        ' If File Exists Then Read it
        If System.IO.File.Exists(sFile) Then

            ' Read File
            aAnsi = ReadBinaryFile(sFile)
            oSauce = LoadAVT(MergeByteArrays(NullByteArray, aAnsi))
        End If

        Return oSauce

    End Function

    Public Function Load(ByVal aFile() As Byte, Optional ByVal canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load

        FileName = "New.AVT"
        Return LoadAVT(MergeByteArrays(NullByteArray, aFile))

    End Function

    Public Sub Load(ByVal ocan As ICanvas, ByVal oFile As Object) Implements IFileFormat.Load
        Dim aAnsi() As Byte ' File Bytes
        Dim aFile() As Byte = {}
        Dim ColorState As Integer
        Dim SaucePos As Integer
        Dim sFilename As String = "NEW.AVT"
        SetState(eStatus.LoadFile)

        If TypeOf oFile Is String Then
            ' Load File into Byte Array
            sFilename = CStr(oFile)
            If System.IO.File.Exists(sFilename) Then aFile = ReadBinaryFile(sFilename)
        ElseIf TypeOf oFile Is Byte() Then
            ' Assume its a Byte Array
            aFile = CType(oFile, Byte())
        Else
            Return
        End If

        ' From this point forward, aFile = Byte Array
        SetState(eStatus.LoadFile)

        ' Prepend a Null so the data starts at index 1
        aAnsi = MergeByteArrays(NullByteArray, aFile)

        FileName = sFilename


        ' Without a canvas only FileName is recorded, and no bytes are parsed.
        If ocan Is Nothing Then Exit Sub ' No Ansi Canvas passed into Sub....
        ocan.FileName = sFilename
        ocan.oSauce = Nothing
        ocan.Scr.trapUndo = False
        '#####################################################################################
        ' Get/Import Font
        '#####################################################################################
        FontWidth = ocan.FontSize.Width
        FontHeight = ocan.FontSize.Height

        Colors = ocan.CustomPal

        ' Resize Canvas
        If ocan.AnsiWidth <> maxX Then
            ocan.AnsiWidth = maxX
        End If

        ColorState = 0
        Dim sCode As String = ""
        multiplier = 0
        iLastPos = 0

        ' These fields persist between loads and must be reset so a previous file's attributes do
        ' not carry over.
        ForeColor = 7
        BackColor = 0
        LineWrap = True
        Blink = False
        Bold = 0
        Reversed = False
        LinesUsed = 0  ' No Lines Used...
        ' DoEvents runs only when input is pending, which keeps the UI responsive without pumping
        ' messages on every byte.
        If Win32Imports.GetInputState <> 0 Then System.Windows.Forms.Application.DoEvents()

        ' New Canvas Location
        XPos = MinX
        Ypos = MinY

        ' Process the Ansi Code. Start at beginning Loop until end Of file.
        If Not aAnsi Is Nothing AndAlso UBound(aAnsi) > 0 Then
            ' Index 0 is the prepended null, so real data starts at 1.
            iLoop = 1
            SetState(eStatus.ImportFile)
            RaiseEvent ProgressChanged(Me, 0)
            ' UBound equals the original byte count. For a 400-byte file the multiplier is 0.25,
            ' so iLoop 200 reports 50%.
            multiplier = 100 / UBound(aAnsi, 1)
            Do While iLoop <= UBound(aAnsi, 1)
                Dim DoChar As Boolean = True
                Dim DoubleChar As Integer = aAnsi(iLoop)

                ' Test if Character is start of an ANSI COde sequence
                Select Case ColorState
                    Case 0
                        ' Code 22 starts a 3-byte color sequence: 22, then 1, then the color byte.
                        If DoubleChar = 22 Then
                            ' NEW COLOR ANSI CODE 22
                            ColorState = 1 ' Now look for next color char
                            DoChar = False

                        ElseIf DoubleChar = 26 Or DoubleChar = 83 Then
                            ' A byte of 83 is treated as the "S" of a SAUCE id with no leading 26,
                            ' so the id starts at iLoop itself. A 26 means the id starts one byte
                            ' later, and either case needs 128 minus this offset bytes left.
                            Dim SauceNumInc As Integer = IIf(DoubleChar = 83, 1, 0)
                            ' Chr(26) could be first char <SAUCE>
                            ' Chr(83) = 1st Char of D/M SAUCE without <CHR(26)>
                            If UBound(aAnsi, 1) >= iLoop + (SauceMeta.RecordLength - SauceNumInc) Then
                                ' End of File. Test if has SAUCE
                                sCode = ""
                                ' With a 26 this reads offsets 1 to 5; with an 83 it reads offsets
                                ' 0 to 4. The five characters are compared to "SAUCE".
                                For SaucePos = 1 - SauceNumInc To 5 - SauceNumInc
                                    sCode = sCode & Chr(aAnsi(iLoop + SaucePos))
                                Next SaucePos
                                If sCode = "SAUCE" Then
                                    ' Yes, has SAUCE!
                                    DoChar = False ' Don't draw this char
                                    ocan.oSauce = New SauceMeta

                                    ' Process the SAUCE Block when found
                                    iLoop = iLoop + (1 - SauceNumInc)
                                    ' iLoop is first moved onto the "S" and then set to whatever
                                    ' position the parse returns. The iLoop += 1 further down
                                    ' still runs after it.
                                    iLoop = ocan.oSauce.GetFromByteArray(aAnsi, iLoop)
                                    bHasSauce = True
                                End If
                            End If
                        End If

                    Case 1 ' Color State 1
                        If DoubleChar = 1 Then
                            ' Next Char is Color Char
                            ColorState = 2
                            DoChar = False
                        Else
                            ' Back from Color Change Ansi Code.
                            If Not SetChar("@", ocan) Then
                                iLoop = UBound(aAnsi, 1) + 1 ' exit loop far end of array
                            Else
                                DoChar = True
                                ColorState = 0
                            End If
                        End If

                    Case 2
                        ' Process Next Color Character
                        Dim strHex As String = Right("0" & Hex(DoubleChar).ToString, 2)
                        Dim sFore As String = Right(strHex, 1)
                        Dim sBack As String = Left(strHex, 1)
                        BackColor = CByte(HexToDec(sBack))
                        ForeColor = CByte(HexToDec(sFore))

                        ' Fore colors 8 to 15 are stored as a base color plus Bold = 8, so a fore
                        ' of 14 becomes 6 with Bold 8.
                        If ForeColor > 7 Then
                            Bold = 8
                            ForeColor = ForeColor - 8
                        Else
                            Bold = 0
                        End If
                        ColorState = 0
                        DoChar = False
                End Select


                ' Only bytes that were not consumed by a color or SAUCE sequence are drawn.
                If DoChar = True And ColorState = 0 Then
                    Select Case DoubleChar
                        Case 10
                            Me.Ypos += 1
                            ' The canvas grows by a line when an LF moves past its bottom.
                            If Ypos > ocan.Scr.Height - 1 Then
                                ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
                                LinesUsed = Ypos
                            End If
                            Me.XPos = MinX
                            If Ypos > LinesUsed Then LinesUsed = Ypos
                        ' CR is ignored; LF alone moves to the next line and back to MinX.
                        Case 13
                            ' Do Nothing... skip
                        Case 26
                            ' EOF Char.... Do nothing
                        Case Else
                            ' Print Next Character
                            If Not SetChar(CStr(Chr(DoubleChar)), ocan) Then  ' Send Character To Scene
                                iLoop = UBound(aAnsi, 1) + 1 ' exit loop far end of array
                            End If
                    End Select
                End If

                iLoop += 1
                ' If % Done changes, send Event
                If Math.Round(multiplier * iLoop, 0) > iLastPos Then
                    iLastPos = CInt(Math.Round(multiplier * iLoop, 0))
                    ' Report Progress on LoadFile
                    RaiseEvent ProgressChanged(Me, iLastPos)
                End If

                ' Pumping messages here lets UI events run in the middle of the load.
                If Win32Imports.GetInputState <> 0 Then System.Windows.Forms.Application.DoEvents()
            Loop
        End If

        ' The canvas is shrunk to the last line reached.
        If Ypos < ocan.Scr.Height - 1 Then ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
        ' Undo trapping was switched off at the start of the load and is restored here, before the
        ' page is marked saved.
        ocan.Scr.trapUndo = True
        ocan.Scr.PageSaved()
        ScreenCanvas = ocan.Scr
        SetState(eStatus.ImportCompleted)
        RaiseEvent LoadFinished(Me, EventArgs.Empty)
        ocan.Scr.Refresh()

    End Sub

    Private Function LoadAVT(ByVal aAnsi() As Byte) As SauceMeta
        Return LoadPadded(Me, aAnsi, maxX)
    End Function

    Public Function CreateNewLine() As ScreenChar()

        Dim arr(0 To maxX - 1) As ScreenChar
        For lctr As Integer = 0 To maxX - 1
            arr(lctr) = New ScreenChar(32, CByte(ForeColor + Bold), BackColor, Blink, Reversed)
            If lctr = maxX - 1 Then arr(lctr).Update(255) 'Add Hard CR at end of the line
        Next

        Return arr
    End Function

    Public Function SetChar(ByVal sChar As String, ByRef can As ICanvas) As Boolean
        ' Return is TRUE if not at Beginning or End of Canvas

        Dim bContinue As Boolean = True
        Dim bReturn As Boolean = True

        ' Outside MinX to maxX - 1 nothing is written, but the cursor still moves.
        If XPos >= MinX And XPos < maxX Then

            Select Case sChar
                Case "-1"
                    ' Do Backspace

                    ' Set character back and BC
                    can.Scr(XPos, Ypos).Update(32, ForeColor + Bold, BackColor)

                Case "-2"
                    ' Overwirte Current Char. TAB Used.

                Case "-3"
                    ' Do Delete.

                    bContinue = False ' Make sure XPos doesn't increment +1 below
                Case Else
                    If sChar.Length = 1 Then
                        can.Scr(XPos, Ypos).Update(CByte(Asc(sChar)), CInt(ForeColor + Bold), BackColor)
                    End If

            End Select
        End If
        If bContinue Then
            ' Check if current position is valid
            XPos += 1
            ' Wrapping goes to column 0, not MinX.
            If XPos > maxX - 1 Then
                ' Out of Canvas Page.
                Ypos += 1
                XPos = 0
            End If
            If Ypos > can.Scr.Height - 1 Then
                can.Scr.Size = New MySize(can.Scr.Width, Ypos + 1)
                LinesUsed = Ypos ' Line has been written..
            End If
            Return bReturn
        Else
            XPos -= 1
            If XPos < MinX Then
                ' Do Backspace
                Ypos -= 1
                ' Backing up past the top-left clamps the cursor there and returns False. Load
                ' treats that as a signal to stop parsing.
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    bReturn = False
                Else
                    XPos = maxX - 1
                End If
            End If
            If Ypos < Yoffset Then Yoffset = Ypos
            Return bReturn
        End If

    End Function

    Public Function HexToDec(ByVal strHex As String) As Long
        Dim Res As Long, Cnt As Long
        Res = 0
        Cnt = 0
        For i = strHex.Length To 1 Step -1
            ' InStr is 1-based, so subtracting 1 gives the digit value, or -1 for a non-hex char.
            Cnt = InStr("0123456789ABCDEF", UCase(Mid(strHex, i, 1))) - 1
            If Cnt >= 0 Then
                Res = CLng(Res + (Cnt * 16 ^ (CLng(strHex.Length) - i)))
            Else
                Res = 0
                ' An invalid char gives a result of 0 and ends the loop. A valid example: "1E"
                ' gives 1*16 + 14 = 30.
                i = 0
            End If
        Next i
        Return Res
    End Function

    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        ' Nothing is copied until a load has set ScreenCanvas.
        If ScreenCanvas IsNot Nothing Then
            SyncLock scr
                scr.SuspendControlLayout()

                ' Copy some properties from original canvas into new Canvas
                scr.Scr.ResetPage(ScreenCanvas)
                scr.AnsiHeight = ScreenCanvas.Height
                scr.FileName = FileName
                scr.ResumeControlLayout()
            End SyncLock

        End If

    End Sub

    Public Overloads Function GetBytes(ByVal oCan As ICanvas, Optional ByVal opt As Object = Nothing) As Byte() Implements ANSI_Editor.IFileFormat.GetBytes
        ' Save Ansi File
        Dim aAnsi() As Byte
        ' PauseTimer and UnsavedChanges are saved here and restored before return, so building
        ' bytes leaves both as they were.
        Dim SaveTimer As Boolean = oPaintSettings.PauseTimer

        If Not oPaintSettings.PauseTimer Then oPaintSettings.PauseTimer = True
        Dim LinesUsed As Long
        Dim lsave As Boolean = oCan.UnsavedChanges

        oCan.UnsavedChanges = False
        Dim ColsUsed As Long = oCan.ColumnsUsed(True)
        LinesUsed = oCan.LinesUsed(False)

        aAnsi = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32S, opt)

        ' oSauce Block writing
        oSauce = oCan.oSauce
        If Not Me.oSauce Is Nothing Then
            ' Sauce Code needs to be appended to file
            Me.oSauce.FileSize = aAnsi.Length
            ' TInfo1 and TInfo2 carry the used columns and lines. Values above 32767 overflow
            ' CShort.
            oSauce.TInfo1 = CShort(ColsUsed)
            oSauce.TInfo2 = CShort(LinesUsed)
            aAnsi = MergeByteArrays(aAnsi, Me.oSauce.toByteArray)
        End If

        oCan.UnsavedChanges = lsave
        If Not SaveTimer Then oPaintSettings.PauseTimer = False

        Return aAnsi

    End Function

    Public Overloads Function GetBytes(ByVal oScr As IScreenCharPage, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        ' This sub is just so old programs using FileTypeX.GetBytes(scr) will still work.
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32S, opt)

    End Function

    Public Overloads Function GetBytes(ByVal oScr As IScreenCharPage, ByVal spcchar As Byte, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function

    Public Overloads Function GetBytes(ByVal oScr As IScreenCharPage, ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim aAnsi() As Byte
        Dim MaxCol As Long = oScr.ColumnsUsed(True)
        Dim MaxLine As Long = oScr.LinesUsed(False)
        ' Each cell needs at most 4 bytes (a 3-byte color code plus the char), and each line at
        ' most 2 bytes for CR LF, plus 4 spare. For example, 80 x 25 gives 8054 as the upper
        ' bound.
        ReDim aAnsi(CInt(MaxLine * MaxCol * 4 + MaxLine * 2 + 4))

        ' Create Byte Array from the Screen
        Dim lctr As Long = 0
        ' These start at the loader's default colors 7 and 0, so leading cells in those colors
        ' emit no color code. They carry over between lines, and a code is only written when the
        ' color changes.
        Dim oldFC As Integer = 7
        Dim oldBC As Integer = 0
        Dim StartLine As Long = 0
        For j As Integer = 0 To MaxLine - 1

            ' Reset Parameters
            Dim ipos As Integer = 0
            StartLine = lctr - 1
            For i As Integer = 0 To MaxCol - 1
                Dim Ch As IScreenChar = oScr(i, j)
                If i = MaxCol - 1 And Ch.DosChar = spcchar Then
                    ' Last Character on Line. Delete spaces to end of line. Send CR at End
                    ipos = CInt(ipos - (lctr - StartLine))
                    ' If the last column is a space, the output rewinds to just after the last
                    ' non-blank character on the line.
                    lctr = StartLine + 1
                    ' A colour code among the dropped bytes is gone too, so the next cell writes one.
                    oldFC = -1
                    Exit For
                ElseIf Ch.DosChar = hardspc Or Ch.DosChar = 13 Or Ch.DosChar = endchar Then
                    Exit For
                Else
                    ' Text Character
                    If Not oldFC = Ch.ForeColor(False) Or Not oldBC = Ch.BackColor Then
                        ' New Color
                        oldFC = Ch.ForeColor(False)
                        oldBC = Ch.BackColor
                        'Add/Replace Color Code
                        aAnsi(CInt(lctr)) = 22
                        aAnsi(CInt(lctr + 1)) = 1
                        ' This is the inverse of the load split, with the back color in the high
                        ' nibble. The sum must stay within 0 to 255, or the Byte conversion fails.
                        aAnsi(CInt(lctr + 2)) = CType(oldBC * 16 + oldFC, Byte)
                        lctr += 3 ' 3 Characters added to Array

                    End If
                    ' StartLine holds the output position of the last character that is not a
                    ' space, end marker or hard space, after its colour code, so trimming the
                    ' trailing spaces keeps it.
                    If Not Ch.DosChar = 32 And Not Ch.DosChar = endchar And Not Ch.DosChar = hardspc Then StartLine = lctr
                    aAnsi(CInt(lctr)) = Ch.DosChar
                    lctr += 1 ' Added 1 Character to Array
                    ipos += 1 ' Ch Added to
                End If
            Next
            'No CR Needed if at end of Screen
            If ipos < oScr.Width Then
                aAnsi(CInt(lctr)) = 13 'CR
                aAnsi(CInt(lctr + 1)) = 10
                lctr += 2
            End If
            StartLine = lctr
        Next

        ' Resize Array to Smaller Size
        ReDim Preserve aAnsi(CInt(lctr - 1))
        Return aAnsi

    End Function

    Public Function SaveFile(ByVal ocan As ICanvas, ByVal sFile As String, Optional ByVal opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile

        Dim aAnsi() As Byte
        ' Get a byte Array from the oCan
        aAnsi = GetBytes(ocan, opt)

        ' Write Array to Disk
        Try
            ' An existing file is deleted before writing. Any failure, including in the delete,
            ' returns False instead of throwing.
            If System.IO.File.Exists(sFile) Then System.IO.File.Delete(sFile)
            System.IO.File.WriteAllBytes(sFile, aAnsi)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------
End Class
