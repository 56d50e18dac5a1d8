' Reads and writes the BIN text-screen format, where each cell is a character byte followed by an
' attribute byte whose high nibble is the background and low nibble the foreground. Loading walks
' the bytes two at a time, lifts a SAUCE record out of the stream when its signature appears, and
' places each character on the canvas through SetChar. SetChar keeps the write cursor (XPos, Ypos)
' and grows the page as lines fill. The colour fields hold the state that SetChar and
' CreateNewLine paint with, so Load resets them first. Saving goes the other way: GetBytes
' flattens the page into fixed 160-column rows of byte pairs, and the canvas-level GetBytes
' appends a SAUCE record when the canvas carries one.
Imports ANSI_Editor.Bin.BinFunctions
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

Public Class FileTypeBIN
    Implements IFileFormat
    Public Property ScreenCanvas As IScreenCharPage Implements IFileFormat.ScreenCanvas
    ''' <summary>
    ''' Read position in the merged byte array during Load; it is public, and Load pushes it past
    ''' the end to stop the loop early.
    ''' </summary>
    Public iLoop As Integer = 0
    ''' <summary>
    ''' MinX and MinY are the cursor origin: Load resets XPos and Ypos to them, and a backspace in
    ''' SetChar never moves the cursor before them.
    ''' </summary>
    Public MinX As Integer = 0
    Public MinY As Integer = 0
    ''' <summary>
    ''' Line width in cells: SetChar wraps at it, CreateNewLine sizes lines with it, and Load forces
    ''' the canvas width to it.
    ''' </summary>
    Public Property maxX As Integer = 80 Implements IFileFormat.maxX

    Public ForeColor As Byte = 7
    Public BackColor As Byte = 0
    Public LineWrap As Boolean = True
    Public Blink As Boolean = False
    ''' <summary>
    ''' Bold is 0 or 8 and is added to ForeColor whenever a cell is written, so the stored
    ''' foreground spans 0 to 15.
    ''' </summary>
    Public Bold As Byte = 0
    Public Reversed As Boolean = False
    ''' <summary>
    ''' SetChar raises this when the cursor runs past the page bottom (only on pages taller than 25
    ''' lines) and lowers it when the cursor moves back above it.
    ''' </summary>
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
    ''' Stays -1 until a load runs; afterwards it is the last row index SetChar had to grow the page
    ''' for, or 0 if the page never grew.
    ''' </summary>
    Public LinesUsed As Integer = -1
    Private Colors() As Color

    ''' <summary>
    ''' multiplier turns a byte index into a percentage and iLastPos is the last percentage
    ''' reported, so ProgressChanged fires only when the rounded value rises.
    ''' </summary>
    Private multiplier As Double = 0
    Private iLastPos As Integer = 0

    Public Event ProgressChanged(Sender As IFileFormat, iPos As Integer) Implements IFileFormat.ProgressChanged
    Public Event LoadFinished(Sender As IFileFormat, e As EventArgs) Implements IFileFormat.LoadFinished
    Public Event StateChanged(Sender As IFileFormat, state As eStatus) Implements IFileFormat.StateChanged
    Public Property FontWidth As Integer = -1 Implements IFileFormat.FontWidth
    Public Property FontHeight As Integer = -1 Implements IFileFormat.FontHeight
    Private _State As eStatus = eStatus.NewObject
    Public ReadOnly Property State As eStatus Implements IFileFormat.State
        Get
            Return _State
        End Get
    End Property


    ''' <summary>
    ''' Raises StateChanged only on a real change, so the repeated LoadFile call in Load produces a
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
    Public Sub New(ByVal w As Integer)
        maxX = w
    End Sub

    ''' <summary>
    ''' Returns Nothing without reading anything when the file does not exist; otherwise the whole
    ''' file goes to LoadBIN behind the NullByteArray prefix.
    ''' </summary>
    Public Function Load(ByVal sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = sFile
        Dim aData() As Byte
        Dim oSauce As SauceMeta = Nothing
        If IO.File.Exists(sFile) Then
            aData = Bin.BinFunctions.ReadBinaryFile(sFile)
            oSauce = LoadBIN(MergeByteArrays(NullByteArray, aData))
        End If
        Return oSauce
    End Function
    ''' <summary>
    ''' Byte input carries no name, so FileName becomes New.BIN.
    ''' </summary>
    Public Function Load(ByVal aFile() As Byte, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = "New.BIN"
        Return LoadBIN(MergeByteArrays(NullByteArray, aFile))
    End Function

    ''' <summary>
    ''' Accepts a path or a byte array; any other object exits after the LoadFile state is set. With
    ''' no canvas nothing is drawn and neither ImportCompleted nor LoadFinished is raised. A path
    ''' that does not exist is read as zero bytes.
    ''' </summary>
    Public Sub Load(ocan As ICanvas, oFile As Object) Implements IFileFormat.Load
        SetState(eStatus.LoadFile)
        Dim aData() As Byte
        Dim aFile() As Byte = {}

        Dim b As Integer
        Dim i As Integer
        Dim tmp As String

        Dim sInFile As String = "NEW.BIN"
        If TypeOf oFile Is String Then
            sInFile = oFile
            If IO.File.Exists(sInFile) Then aFile = Bin.BinFunctions.ReadBinaryFile(sInFile)
        ElseIf TypeOf oFile Is Byte() Then
            aFile = oFile
        Else
            Exit Sub
        End If
        SetState(eStatus.LoadFile)
        aData = MergeByteArrays(NullByteArray, aFile)
        Me.FileName = sInFile
        If Not ocan Is Nothing Then
            ocan.FileName = sInFile
            ocan.oSauce = Nothing
            ' Undo capture is off while cells are written, so the import is not recorded as edits;
            ' it is turned back on before PageSaved.
            ocan.Scr.trapUndo = False

            Me.FontWidth = ocan.FontSize.Width
            Me.FontHeight = ocan.FontSize.Height
            Me.Colors = ocan.CustomPal

            If Not ocan.AnsiWidth = maxX Then
                ocan.AnsiWidth = maxX
            End If

            Dim sChar As String = ""
            Dim sRes As String = ""
            ' Reset the drawing attributes so state from an earlier load does not carry into this
            ' one.
            ForeColor = 7
            BackColor = 0
            LineWrap = True
            Blink = False
            Bold = 0
            Reversed = False
            LinesUsed = 0

            ' Lets the UI handle pending input before the long loop starts.
            If Win32Imports.GetInputState() Then Application.DoEvents()

            XPos = MinX
            Ypos = MinY
            If Not aData Is Nothing AndAlso UBound(aData) > 0 Then
                ' Reading starts at index 1 of the merged array.
                iLoop = 1
                SetState(eStatus.ImportFile)
                RaiseEvent ProgressChanged(Me, 0)

                ' Example: with UBound 4000 the multiplier is 0.025, so a progress event is raised
                ' about every 40 bytes.
                multiplier = 100 / UBound(aData)
                iLastPos = 0
                While iLoop <= UBound(aData)
                    Dim bByte As Boolean = True
                    b = aData(iLoop)
                    ' Byte 26 (the DOS end-of-file mark) or 83 ('S') may open a SAUCE record. For
                    ' 26 the signature is expected in the next five bytes, and for 'S' it starts
                    ' at the current byte. isize shifts both the window and the bounds check, so a
                    ' whole record must fit. Example: 26 at index 100 checks 101 to 105, while 'S'
                    ' at 100 checks 100 to 104.
                    If b = 26 Or b = 83 Then
                        Dim isize As Integer = IIf(b = 83, 1, 0)
                        If UBound(aData) >= iLoop + SauceMeta.RecordLength - isize Then
                            sChar = ""
                            For i = (1 - isize) To (5 - isize)
                                sChar &= Chr(aData(iLoop + i))
                            Next i
                            If sChar = "SAUCE" Then
                                bByte = False
                                ocan.oSauce = New SauceMeta
                                ' Move onto the 'S' and let GetFromByteArray consume the record;
                                ' its return value becomes the read position, and the loop's own
                                ' increment then steps on from there.
                                iLoop += (1 - isize)
                                iLoop = ocan.oSauce.GetFromByteArray(aData, iLoop)
                                Me.bHasSauce = True
                            End If
                        End If
                    End If
                    ' A character byte is paired with the attribute byte that follows it. A final
                    ' byte with no attribute skips this block and is still drawn below, in the
                    ' colours of the previous cell.
                    If bByte AndAlso UBound(aData) >= iLoop + 1 Then
                        ' Keeps the character code as text while b is reused for the attribute.
                        sChar = b
                        iLoop += 1
                        b = aData(iLoop)

                        ' Splits the attribute into nibbles: the low one is the foreground and the
                        ' high one the background, and a foreground of 8 to 15 becomes Bold plus 0
                        ' to 7. Example: 0x1E gives tmp "1E", foreground 14, so Bold 8, ForeColor
                        ' 6 and BackColor 1.
                        tmp = Right("0" & Hex(b), 2)

                        ForeColor = HexToDec(Right(tmp, 1))
                        BackColor = HexToDec(Left(tmp, 1))
                        If ForeColor > 7 Then
                            Bold = 8
                            ForeColor -= 8
                        Else
                            Bold = 0
                        End If
                        b = CInt(sChar)
                        ' Character 0 is drawn as a space.
                        If b = 0 Then
                            If SetChar(" ", ocan) = False Then
                                iLoop = UBound(aData) + 1
                            End If
                            bByte = False
                        End If
                    End If
                    If bByte Then
                        ' SetChar returning False stops the loop by moving iLoop past the end.
                        If SetChar(Chr(b), ocan) = False Then
                            iLoop = UBound(aData) + 1
                        End If
                    End If
                    iLoop += 1
                    If Math.Round(multiplier * iLoop, 0) > iLastPos Then
                        iLastPos = Math.Round(multiplier * iLoop, 0)
                        RaiseEvent ProgressChanged(Me, iLastPos)
                    End If

                    If Win32Imports.GetInputState() Then Application.DoEvents()
                End While
            End If
            ' Re-enable undo, mark the imported page as the saved state, and keep the page as
            ' ScreenCanvas for toAnsiCanvas.
            ocan.Scr.trapUndo = True
            ocan.Scr.PageSaved()
            Me._ScreenCanvas = ocan.Scr
            SetState(eStatus.ImportCompleted)
            RaiseEvent LoadFinished(Me, EventArgs.Empty)
            ocan.Scr.Refresh()
        End If
    End Sub

    Private Function LoadBIN(ByVal aAnsi() As Byte) As SauceMeta
        Return LoadPadded(Me, aAnsi, maxX)
    End Function

    ''' <summary>
    ''' Builds a blank line of maxX spaces in the current colours, with Bold added to the
    ''' foreground; the last cell also gets Update(255).
    ''' </summary>
    Public Function CreateNewLine() As ScreenChar()
        Dim aLine(maxX - 1) As ScreenChar
        For i As Integer = 0 To maxX - 1 Step 1
            aLine(i) = New ScreenChar(32, ForeColor + Bold, BackColor, Blink, Reversed)
            If i = maxX - 1 Then aLine(i).Update(255)
        Next i
        Return aLine
    End Function

    ''' <summary>
    ''' Writes one cell at the cursor and advances it. A single character is written by its code;
    ''' "-1" writes a space in the current colours, "-2" only advances, and "-3" moves the cursor
    ''' back one cell without writing. Nothing is written when XPos is outside MinX to maxX-1, but
    ''' the cursor still moves. Returns False only when a move back hits the origin, which Load
    ''' treats as a stop.
    ''' </summary>
    Public Function SetChar(ByVal sChar As String, ByRef can As ICanvas) As Boolean
        Dim bContinue As Boolean = True
        Dim bReturn As Boolean = True
        If XPos >= MinX And XPos < maxX Then
            If sChar = "-1" Or sChar = "-2" Or sChar = "-3" Then
                Select Case sChar
                    Case "-1"
                        Call can.Scr(XPos, Ypos).Update(32, ForeColor + Bold, BackColor)
                    Case "-2"
                    Case "-3"
                        bContinue = False
                End Select
            ElseIf sChar.Length = 1 Then
                Call can.Scr(XPos, Ypos).Update(Asc(sChar), ForeColor + Bold, BackColor)
            End If
        End If
        If bContinue = True Then
            XPos += 1
            ' Wrapping goes to column 0, not MinX. When the cursor drops below the page, the page
            ' grows to Ypos+1 rows so the next write has a cell.
            If XPos > maxX - 1 Then
                Ypos += 1
                XPos = 0
            End If
            If Ypos > can.Scr.Height - 1 Then
                If Not can.Scr.Height <= 25 Then Yoffset += Ypos - can.Scr.Height
                can.Scr.Size = New MySize(can.Scr.Width, Ypos + 1)
                LinesUsed = Ypos
            End If
            Return bReturn
        Else
            ' Backing up from the first column goes to the last column of the previous row; on the
            ' top row the cursor is pinned to the origin.
            XPos -= 1
            If XPos < MinX Then
                Ypos -= 1
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    bReturn = False
                Else
                    XPos = maxX - 1
                End If
            End If

            ' Keeps Yoffset from sitting below the cursor after it moves up.
            If Ypos < Yoffset Then
                Yoffset = Ypos
            End If
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Parses a hex string from right to left, weighting each digit by a power of 16 and ignoring
    ''' case. Example: "1E" gives 14 + 1×16 = 30. Any other character makes the result 0 and ends
    ''' the loop by setting the index to 0; an empty string also gives 0.
    ''' </summary>
    Public Function HexToDec(ByVal strHex As String) As Long
        Dim lTot As Long = 0
        Dim lTemp As Long
        Dim lLoop As Integer

        lTemp = 0
        For lLoop = strHex.Length To 1 Step -1
            lTemp = InStr("0123456789ABCDEF", UCase(Mid$(strHex, lLoop, 1))) - 1
            If lTemp >= 0 Then
                lTot = lTot + (lTemp * (16 ^ (strHex.Length - lLoop)))
            Else
                lTot = 0
                lLoop = 0
            End If
        Next lLoop
        HexToDec = lTot
    End Function

    ''' <summary>
    ''' Copies the loaded page into another canvas under a lock with layout suspended, then matches
    ''' that canvas's height and file name. Does nothing until a load has set ScreenCanvas.
    ''' </summary>
    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        If Not Me.ScreenCanvas Is Nothing Then
            SyncLock scr
                scr.SuspendControlLayout()
                scr.Scr.ResetPage(Me.ScreenCanvas)
                scr.AnsiHeight = Me.ScreenCanvas.Height
                scr.FileName = Me.FileName
                scr.ResumeControlLayout()
            End SyncLock
        End If
    End Sub

    Public ReadOnly Property CanSave As Boolean Implements IFileFormat.CanSave
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Builds the BIN bytes for a whole canvas. The paint timer is paused during the build and
    ''' resumed only if it was running before. UnsavedChanges is cleared while building and put back
    ''' afterwards, so the caller's flag is left as it was.
    ''' </summary>
    Public Function GetBytes(oCan As ICanvas, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim pauseState As Boolean
        pauseState = oPaintSettings.PauseTimer

        If Not oPaintSettings.PauseTimer Then oPaintSettings.PauseTimer = True
        Dim bScreenSaved As Boolean
        Dim lMaxY As Long
        Dim lMaxX As Long
        bScreenSaved = oCan.UnsavedChanges
        oCan.UnsavedChanges = False

        ' TInfo1 records 160 columns, matching the fixed row width written by the page-level
        ' GetBytes; TInfo2 is the count of lines used.
        lMaxX = 160
        lMaxY = oCan.LinesUsed(False)
        Dim buffer() As Byte = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32)

        ' SAUCE is appended only when the canvas has a record. FileSize is set before the append,
        ' so it counts only the cell data.
        oSauce = oCan.oSauce
        If Not Me.oSauce Is Nothing Then
            Me.oSauce.FileSize = buffer.Length
            Me.oSauce.TInfo1 = lMaxX
            Me.oSauce.TInfo2 = lMaxY
            buffer = MergeByteArrays(buffer, Me.oSauce.toByteArray)
        End If

        oCan.UnsavedChanges = bScreenSaved
        If pauseState = False Then
            oPaintSettings.PauseTimer = False
        End If
        Return buffer
    End Function
    ''' <summary>
    ''' Uses the page's own hard-space and end-marker codes and saves them as a plain space (32).
    ''' </summary>
    Public Function GetBytes(oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function
    Public Function GetBytes(oScr As IScreenCharPage, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function
    ''' <summary>
    ''' Writes LinesUsed(True) rows of exactly 160 cells, two bytes each: the character, then the
    ''' attribute. Columns past the page width are padded with character 0 on attribute 7. Example:
    ''' 25 used rows give 25 × 160 × 2 = 8000 bytes, and no used rows give an empty array.
    ''' </summary>
    Public Function GetBytes(oScr As IScreenCharPage, hardspc As Byte, endchar As Byte, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim outBytes As New List(Of Byte)

        Dim maxX As Integer = 159
        Dim maxY As Integer = oScr.LinesUsed(True) - 1
        If maxX >= 0 And maxY >= 0 Then
            Dim Ypos As Integer
            Dim chr As Byte
            Dim ForeColor As Byte
            Dim BackColor As Byte
            Dim Xpos As Integer
            Dim oChar As IScreenChar
            For Ypos = 0 To maxY
                For Xpos = 0 To maxX
                    chr = 0
                    ForeColor = 7
                    BackColor = 0
                    If Xpos < oScr.Width Then
                        oChar = oScr(Xpos, Ypos)
                        BackColor = oChar.BackColor
                        ForeColor = oChar.ForeColor(False)
                        chr = oChar.DosChar
                        ' Hard spaces and end markers are saved as spcchar.
                        If chr = hardspc Or chr = endchar Then chr = spcchar
                    End If
                    outBytes.Add(chr)
                    ' The attribute is the background hex digit followed by the foreground hex
                    ' digit. Example: background 1 and foreground 14 give "1E" = 30.
                    outBytes.Add(System.Convert.ToInt32(Hex(BackColor) & Hex(ForeColor), 16))
                Next
            Next
        End If
        Return outBytes.ToArray
    End Function


    ''' <summary>
    ''' Any existing file is deleted before writing; an exception from either file operation returns
    ''' False.
    ''' </summary>
    Public Function SaveFile(ocan As ICanvas, sFile As String, Optional opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        Dim aData() As Byte = GetBytes(ocan, opt)
        Try
            If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
            IO.File.WriteAllBytes(sFile, aData)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
