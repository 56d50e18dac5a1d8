Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport
Imports ANSI_Editor.Bin
''' <summary>
''' Reads and writes TundraDraw version 24 pages: a version byte of 24 and the ASCII tag TUNDRA24,
''' then a byte stream. In that stream, 1 sets an absolute row and column; 2, 4 and 6 carry a
''' character with a 24-bit foreground, background or both; 0x1A ends the data; and any other byte
''' is a character drawn at the cursor. Load(ICanvas, Object) does the import in two passes: the
''' first counts rows and gathers distinct colours into a sorted custom palette, and the second
''' writes each cell using indexes into that palette. GetBytes does the reverse, turning palette
''' indexes back into RGB for 80 cells per row, and SaveFile writes its result to disk. The cursor,
''' line count and progress fields are shared by both passes and reset at the start of each import.
''' </summary>
Public Class FileTypeTND
    Implements IFileFormat

    Public Event ProgressChanged As IFileFormat.ProgressChangedEventHandler Implements IFileFormat.ProgressChanged
    Public Event LoadFinished As IFileFormat.LoadFinishedEventHandler Implements IFileFormat.LoadFinished
    Public Event StateChanged As IFileFormat.StateChangedEventHandler Implements IFileFormat.StateChanged

    ''' <summary>
    ''' Backs the oSauce property. Load(ICanvas, Object) declares a local of the same name, so a
    ''' load never touches this field.
    ''' </summary>
    Private WithEvents _oSauce As New SauceMeta

    Private _State As eStatus = eStatus.NewObject
    Private Colors() As System.Drawing.Color
    ''' <summary>
    ''' Percent of progress per byte of input, set once per import as 100 divided by the last index
    ''' of the padded data.
    ''' </summary>
    Private multiplier As Double = 0
    ''' <summary>
    ''' Last progress percent reported, so ProgressChanged fires only when the rounded percent
    ''' rises.
    ''' </summary>
    Private iLastPos As Integer = 0
    ''' <summary>
    ''' Row count found by the first import pass, used as the page height.
    ''' </summary>
    Public LinesUsed As Integer = 0
    Public iLoop As Integer = 0
    Public XPos As Integer = 1
    Public Ypos As Integer = 1
    ''' <summary>
    ''' Raises StateChanged only when the state actually changes, so the second SetState(LoadFile)
    ''' in a load raises nothing.
    ''' </summary>
    Private Sub SetState(ByVal newState As eStatus)
        If Not newState.Equals(_State) Then
            _State = newState
            RaiseEvent StateChanged(Me, _State)
        End If
    End Sub
    Public Property ScreenCanvas As IScreenCharPage Implements IFileFormat.ScreenCanvas
    Public Property maxX As Integer Implements IFileFormat.maxX
    Public Property bHasSauce As Boolean Implements IFileFormat.bHasSauce
    Public Property oSauce As ISauceMeta Implements IFileFormat.oSauce
        Get
            Return _oSauce
        End Get
        Set(value As ISauceMeta)
            _oSauce = value
        End Set
    End Property
    Public Property FileName As String Implements IFileFormat.FileName
    Public Property FontWidth As Integer = -1 Implements IFileFormat.FontWidth
    Public Property FontHeight As Integer = -1 Implements IFileFormat.FontHeight
    Public ReadOnly Property State As eStatus Implements IFileFormat.State
        Get
            Return _State
        End Get
    End Property
    Public Sub New()
        ScreenCanvas = Nothing
        maxX = 80
        bHasSauce = False
        FileName = ""
    End Sub
    ''' <summary>
    ''' Sets the same defaults as the parameterless constructor: no canvas, 80 columns and no SAUCE
    ''' record.
    ''' </summary>
    Public Sub New(ByVal w As Integer)
        ScreenCanvas = Nothing
        maxX = 80
        bHasSauce = False
        FileName = ""
    End Sub

    ''' <summary>
    ''' Returns Nothing when the file does not exist; otherwise the padded bytes go to LoadPadded
    ''' with the 80-column width.
    ''' </summary>
    Public Function Load(ByVal sFile As String) As SauceMeta
        Dim abData() As Byte
        Dim oSauce As SauceMeta = Nothing
        FileName = sFile     'Store the Filename
        If File.Exists(sFile) Then
            abData = BinFunctions.ReadBinaryFile(sFile)
            oSauce = LoadPadded(Me, BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, abData), maxX)    'MergeByteArrays is for padding out for better SAUCE location
        End If
        Return oSauce
    End Function
    Public Function Load(ByVal aFile() As Byte) As SauceMeta
        FileName = "New.TND"     'Store the Filename
        Return LoadPadded(Me, BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, aFile), maxX)    'MergeByteArrays is for padding out for better SAUCE location
    End Function
    ''' <summary>
    ''' With a canvas, the full two-pass import runs and the SAUCE record it attached to the canvas
    ''' is returned; without one, the String overload's result is returned instead.
    ''' </summary>
    Public Function Load(ByVal sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = sFile
        If canvas IsNot Nothing Then Load(canvas, sFile) Else Return Load(sFile)
        Return canvas.oSauce
    End Function
    ''' <summary>
    ''' Same dispatch as the path overload, but the data is in memory and the name defaults to
    ''' New.TND.
    ''' </summary>
    Public Function Load(ByVal aFile() As Byte, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = "New.TND"
        If canvas IsNot Nothing Then Load(canvas, aFile) Else Return Load(aFile)
        Return canvas.oSauce
    End Function
    ''' <summary>
    ''' Accepts either a path or a byte array and returns silently for any other type. A path that
    ''' does not exist loads as empty data.
    ''' </summary>
    Public Sub Load(ocan As ICanvas, oFile As Object) Implements IFileFormat.Load

        SetState(eStatus.LoadFile)
        Dim abData() As Byte
        Dim abData_Orig() As Byte = New Byte() {}
        Dim _oSauce As SauceMeta
        Dim sFile As String = "NEW.TND"
        If TypeOf (oFile) Is String Then
            sFile = oFile
            If File.Exists(sFile) Then
                abData_Orig = BinFunctions.ReadBinaryFile(sFile)
            End If
        ElseIf TypeOf (oFile) Is Byte() Then
            abData_Orig = oFile
        Else
            Return
        End If

        SetState(eStatus.LoadFile)
        abData = BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, abData_Orig)   'Pad out to help make sure Sauce data does not get truncated
        FileName = sFile    'Save name and path of file


        ' The name and padding are set even when no canvas is given, but nothing is imported.
        If ocan Is Nothing Then Return

        'Check for Sauce Data
        _oSauce = New SauceMeta
        ' A found SAUCE record is attached to the canvas and cut off the data, so its bytes are
        ' never read as drawing commands.
        If _oSauce.HasSauce(abData, -1, 0) Then
            ocan.oSauce = _oSauce
            abData = _oSauce.StripOffSauceTag(abData, _oSauce.SauceStart, _oSauce.SauceLength)
        Else
            ocan.oSauce = Nothing
        End If

        'write out the file
        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

        If Not abData Is Nothing Then
            ' At least two bytes must be present before the header check can look at the version
            ' byte.
            If UBound(abData) > 0 Then      'Looks like an ANSI File
                'Check for VERSION as earlier versions of Tundra files are incompatible with the newer Tundra V24 version

                If (abData(1) <> 24 Or BinFunctions.ByteArrayToString(BinFunctions.GetByteArraySection(abData, 2, 8)) <> "TUNDRA24") Then
                    ocan.Scr.trapUndo = True
                    ocan.Scr.PageSaved()
                    _ScreenCanvas = ocan.Scr
                    SetState(eStatus.ImportCompleted)
                    RaiseEvent LoadFinished(Me, System.EventArgs.Empty)
                    ocan.Scr.Refresh()
                    Return
                End If

                Dim c As Integer
                Dim c2 As Integer

                SetState(eStatus.ImportFile)
                RaiseEvent ProgressChanged(Me, 0)
                ' Example: with a last index of 1000 the multiplier is 0.1, so reaching byte 500
                ' reports 50 percent.
                multiplier = 100 / UBound(abData)
                ocan.FileName = sFile      'Dont forget this
                ' Cleared while cells are written and set again after the second pass.
                ocan.Scr.trapUndo = False

                FontWidth = 8
                FontHeight = 16

                'The sWidth is always now 80 characters
                If ocan.AnsiWidth <> maxX Then ocan.AnsiWidth = maxX

                iLastPos = 0
                LinesUsed = 0
                ' Index 10 is the first byte after the padding, the version byte and the
                ' eight-byte tag.
                iLoop = 10
                XPos = 0
                Ypos = 0

                Dim iValue As Byte = 0, bChar As Boolean

                Dim iColor As Long
                Dim Colors As List(Of Color) = New List(Of Color)

                Do While iLoop < abData.Length
                    iValue = abData(iLoop)
                    If iValue = &H1A Then Exit Do ' ESC of file
                    ' Only the position command draws nothing. For 2, 4 and 6 the drawn character
                    ' is the byte right after the command, and any other byte is itself the
                    ' character.
                    bChar = iValue <> &H1 ' a colour command carries a character of any code

                    If iValue = &H1 Then
                        ' Row then column, each four bytes big-endian and zero-based. With the
                        ' final increment the command takes 9 bytes in all.
                        Ypos = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 1, 4))
                        XPos = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 5, 4))
                        If Ypos > LinesUsed Then LinesUsed = Ypos
                        iLoop += 8
                    End If

                    ' In this pass the colours are only collected into the list. Commands 2 and 4
                    ' take 6 bytes and command 6 takes 10.
                    If iValue = &H2 Then
                        iValue = abData(iLoop + 1)
                        iColor = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 2, 4))
                        c = GetColorType(iColor, Colors)
                        iLoop += 5
                    ElseIf iValue = &H4 Then
                        iValue = abData(iLoop + 1)
                        iColor = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 2, 4))

                        c2 = GetColorType(iColor, Colors)
                        iLoop += 5
                    ElseIf iValue = &H6 Then
                        iValue = abData(iLoop + 1)
                        iColor = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 2, 4))
                        c = GetColorType(iColor, Colors)
                        iColor = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 6, 4))
                        c2 = GetColorType(iColor, Colors)
                        iLoop += 9
                    End If
                    If bChar Then
                        XPos += 1
                    End If
                    iLoop += 1


                    ' Each row holds 80 cells, matching the 80 cells per row that GetBytes writes.
                    If XPos = 80 Then  'Default to Wrap if sWidth is undefined
                        XPos = 0
                        Ypos += 1
                        If Ypos > LinesUsed Then LinesUsed = Ypos
                    End If
                Loop
                ' Turns the last zero-based row index into a row count. For example, text ending
                ' on row 24 gives 25 lines.
                Ypos += 1
                If Ypos > LinesUsed Then LinesUsed = Ypos

                Dim sBottom As Integer = LinesUsed

                'Convert to Integer - IS there a way to avoid this?
                Dim iColors() As Int32 = ColorsToInts(Colors.ToArray())

                ' Every colour is opaque, so ToArgb values run from 0xFF000000 (-16777216, black)
                ' up to -1 (white), and an ascending sort orders the palette by RGB value.
                Array.Sort(iColors)
                Colors.Clear()
                Colors.AddRange(IntsToColors(iColors))
                ' The page is fixed at 80 columns with the height counted by the first pass.
                ocan.PageSize = New MySize(80, sBottom)   'SetSplitScreen
                ocan.bHasCustomPal = True
                ocan.CustomPal = Colors.ToArray


                ' The canvas keeps the sorted palette, and this class holds the same array for
                ' later use.
                Me.Colors = ocan.CustomPal

                ' Builds a font from the currently selected character set, coloured with the new
                ' palette.
                Dim iChr As FntMgr_FontCharSet = FntMgr.FindFontCharSet(FntMgr.selFont)
                ocan.CustomFont = Nothing   'reset font
                ocan.bHasCustomFnt = True   'Set Flag
                Dim FC As New FntMgr.SystemFont(iChr, False, Colors.ToArray)
                ocan.CustomFont = FC

                ' The second pass rereads the stream from the same start. GetColorType now finds
                ' every colour in the sorted list, so c and c2 become indexes into the canvas
                ' palette.
                XPos = 0
                Ypos = 0
                iLoop = 10
                Dim hasHighBackground As Boolean = False
                Do While iLoop < abData.Length

                    iValue = abData(iLoop)
                    If iValue = &H1A Then Exit Do ' ESC of file
                    bChar = iValue <> &H1 ' a colour command carries a character of any code

                    If iValue = &H1 Then
                        Ypos = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 1, 4))
                        XPos = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 5, 4))
                        iLoop += 8
                    End If


                    If iValue = &H2 Then
                        iValue = abData(iLoop + 1)
                        iColor = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 2, 4))
                        c = GetColorType(iColor, Colors)
                        iLoop += 5
                    ElseIf iValue = &H4 Then
                        iValue = abData(iLoop + 1)
                        iColor = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 2, 4))
                        c2 = GetColorType(iColor, Colors)
                        ' A background index above 7 needs the high-intensity backgrounds that iCE
                        ' colours provide.
                        If c2 > 7 Then
                            hasHighBackground = True
                        End If
                        iLoop += 5
                    ElseIf iValue = &H6 Then
                        iValue = abData(iLoop + 1)
                        iColor = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 2, 4))
                        c = GetColorType(iColor, Colors)
                        iColor = Bin.BinFunctions.ConvertByteArrayToIntegerBE(Bin.BinFunctions.GetByteArraySection(abData, iLoop + 6, 4))
                        c2 = GetColorType(iColor, Colors)
                        If c2 > 7 Then
                            hasHighBackground = True
                        End If
                        iLoop += 9
                    End If

                    If bChar Then

                        Try
                            ' A cell outside the page throws. The exception is logged to the
                            ' console and the load carries on with the next byte.
                            ocan.Scr(XPos, Ypos).Update(iValue, c, c2, False)
                        Catch ex As Exception
                            Console.WriteLine("ScreenChar at " & XPos & "," & Ypos & "(c: " & iValue & ",fc: " & c & ", bc: " & c2)
                        End Try
                        XPos += 1


                    End If
                    iLoop += 1

                    ' Wraps at any column from 80 up, so a position command that sets the column
                    ' past 79 moves the cursor to column 0 of the next row.
                    If XPos >= 80 Then  'Default to Wrap if sWidth is undefined
                        XPos = 0
                        Ypos += 1
                    End If

                    ' Progress is reported only in this pass, with rounded percents from 0 to 100.
                    If Math.Round(multiplier * iLoop, 0) > iLastPos Then
                        iLastPos = CInt(Math.Round(multiplier * iLoop, 0))
                        RaiseEvent ProgressChanged(Me, iLastPos)
                    End If


                    ' Pumps the message loop only when input is waiting, so the UI stays
                    ' responsive without paying for DoEvents on every byte.
                    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

                Loop

                ' The global setting is only ever switched on here, never off, so it stays on
                ' after the load.
                If hasHighBackground And GlobalSupport_Variables.oPaintSettings.UseIceColors = False Then
                    GlobalSupport_Variables.oPaintSettings.UseIceColors = True
                End If


                ' Trims the page to the last row reached, but only when that row is above the
                ' current bottom row.
                If Ypos < (ocan.Scr.Height - 1) Then ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
                ocan.Scr.trapUndo = True
                ocan.Scr.PageSaved()
                _ScreenCanvas = ocan.Scr

                SetState(eStatus.ImportCompleted)
                RaiseEvent LoadFinished(Me, System.EventArgs.Empty)
                ocan.Scr.Refresh()
            End If

        End If


    End Sub
    Private Function ColorsToInts(ByVal c() As Color) As Int32()
        Dim Colors(c.Length - 1) As Int32

        For i As Int32 = 0 To c.Length - 1
            Colors(i) = c(i).ToArgb()
        Next

        Return Colors
    End Function
    Private Function IntsToColors(ByVal c() As Int32) As Color()
        Dim Colors(c.Length - 1) As Color

        For i As Int32 = 0 To c.Length - 1
            Colors(i) = System.Drawing.Color.FromArgb(c(i))
        Next

        Return Colors
    End Function
    ''' <summary>
    ''' Reads the low 24 bits as RGB, for example 0xFF8000 gives red 255, green 128 and blue 0,
    ''' always opaque. Returns the colour's index in the list, appending it first if it is new, so
    ''' each distinct colour appears once.
    ''' </summary>
    Private Function GetColorType(iColor As Int64, ByRef lst As List(Of System.Drawing.Color)) As Integer
        Dim c As System.Drawing.Color
        Dim iRed As Integer = CInt((iColor >> 16) And &HFF)
        Dim iGreen As Integer = CInt((iColor >> 8) And &HFF)
        Dim iBlue As Integer = CInt((iColor) And &HFF)
        c = System.Drawing.Color.FromArgb(&HFF, iRed, iGreen, iBlue)
        If Not lst.Contains(c) Then
            lst.Add(c)
            Return lst.Count - 1
        End If
        Return lst.FindIndex(Function(o) o.Equals(c))
    End Function
    Private Function toRGB(ByVal c As System.Drawing.Color) As Int64
        ' Inverse of the decoding in GetColorType. For example, red 255, green 128 and blue 0 give
        ' 255*65536 + 128*256 = 16744448, which is 0xFF8000.
        Return CLng(c.B) + CLng(c.G) * 256 + CLng(c.R) * 65536
    End Function
    Private Function fromRGB(ByVal c As Int64) As System.Drawing.Color
        Dim iRed As Integer = CInt((c >> 16) And &HFF)
        Dim iGreen As Integer = CInt((c >> 8) And &HFF)
        Dim iBlue As Integer = CInt((c) And &HFF)
        Dim oColor As System.Drawing.Color = System.Drawing.Color.FromArgb(&HFF, iRed, iGreen, iBlue)
        Return oColor
    End Function
    Public Sub toAnsiCanvas(ByRef scr As ICanvas)

    End Sub
    ''' <summary>
    ''' Nothing in this class changes it, so CanSave always reports True.
    ''' </summary>
    Private _CanSave As Boolean = True
    Public ReadOnly Property CanSave As Boolean Implements IFileFormat.CanSave
        Get
            Return _CanSave
        End Get
    End Property
    ''' <summary>
    ''' Holds the canvas palette for the body GetBytes overload. That overload reads it directly, so
    ''' it must be set first, as the canvas overload does.
    ''' </summary>
    Private Palette() As System.Drawing.Color
    Public Function GetBytes(oCan As ICanvas, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        ' Remembers whether the timer was already paused, so it is restarted afterwards only if
        ' this method paused it.
        Dim autoPause As Boolean = GlobalSupport.GlobalSupport_Variables.oPaintSettings.PauseTimer
        If Not GlobalSupport.GlobalSupport_Variables.oPaintSettings.PauseTimer Then
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.PauseTimer = True
        End If
        ' The flag is cleared while bytes are gathered and its earlier value is put back before
        ' returning.
        Dim tmp As Boolean = oCan.UnsavedChanges
        oCan.UnsavedChanges = False
        ' Sets the backing field of maxX, so the SAUCE width written below is always 80.
        _maxX = 80     'Safe Value
        Dim iLinesUsed As Long = oCan.LinesUsed(False)

        Dim arrAnsi() As Byte

        ' Header of 9 bytes: the version 24 followed by the ASCII tag TUNDRA24, which the loader
        ' checks.
        Dim arrReturn() As Byte = (New Byte() {24})

        arrReturn = BinFunctions.MergeByteArrays(arrReturn, BinFunctions.ConvertStringToByteArray("TUNDRA24", "ascii"))


        Palette = oCan.CustomPal


        ' Hard spaces and end markers from the canvas font are written as plain spaces (32).
        arrAnsi = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32)
        arrReturn = BinFunctions.MergeByteArrays(arrReturn, arrAnsi)

        oSauce = oCan.oSauce
        If Not Me.oSauce Is Nothing Then
            ' FileSize counts only the header and body, because it is set before the SAUCE bytes
            ' are appended.
            Me.oSauce.FileSize = arrReturn.Length
            Me.oSauce.TInfo1 = maxX
            Me.oSauce.TInfo2 = iLinesUsed
            arrReturn = BinFunctions.MergeByteArrays(arrReturn, Me.oSauce.toByteArray())
        End If

        oCan.UnsavedChanges = tmp


        If Not autoPause Then
            GlobalSupport.GlobalSupport_Variables.oPaintSettings.PauseTimer = False
        End If

        Return arrReturn
    End Function
    Public Function GetBytes(oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function
    Public Function GetBytes(oScr As IScreenCharPage, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function
    ''' <summary>
    ''' Writes no position commands and no 0x1A terminator. Every one of the 80 columns is emitted,
    ''' so the loader's 80-column wrap puts each cell back in place.
    ''' </summary>
    Public Function GetBytes(oScr As IScreenCharPage, hardspc As Byte, endchar As Byte, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        'output TundraDraw as ABGR (foreground, backgound, char) 
        Dim arr As List(Of Byte) = New List(Of Byte)
        Dim endX As Integer = 79
        Dim endY As Integer = oScr.LinesUsed(True) - 1
        Dim lastFG As Byte = 0
        Dim lastBG As Byte = 0
        Dim bFirst As Boolean = True

        Dim fg, bg, ch As Byte
        If endX >= 0 And endY >= 0 Then
            For i = 0 To endY

                For j = 0 To endX
                    ch = spcchar
                    fg = 7
                    bg = 0
                    ' Columns beyond the page width are written as spaces in colour 7 on 0.
                    If j < oScr.Width Then
                        Dim s As IScreenChar = oScr(j, i)
                        bg = CByte(s.BackColor)
                        fg = CByte(s.ForeColor(False))
                        ch = s.DosChar
                        If ch = hardspc Or ch = endchar Then ch = spcchar
                    End If
                    ' A character with the code of a command (1, 2, 4, 6) or of the end of the file
                    ' (26) goes in a colour command, as the loader reads it there.
                    If bFirst Or (Not lastFG = fg) And (Not lastBG = bg) Or ch = 1 Or ch = 2 Or ch = 4 Or ch = 6 Or ch = 26 Then
                        bFirst = False
                        arr.Add(6)
                        arr.Add(ch)
                        ' Palette indexes become RGB through toRGB. The loader reads each colour
                        ' back as four big-endian bytes.
                        arr.AddRange(Bin.BinFunctions.ConvertIntegerToByteBE(toRGB(Palette(fg))))
                        arr.AddRange(Bin.BinFunctions.ConvertIntegerToByteBE(toRGB(Palette(bg))))
                        lastFG = fg
                        lastBG = bg
                    ElseIf (Not lastFG = fg) Then
                        arr.Add(2)
                        arr.Add(ch)
                        arr.AddRange(Bin.BinFunctions.ConvertIntegerToByteBE(toRGB(Palette(fg))))
                        lastFG = fg
                    ElseIf (Not lastBG = bg) Then
                        arr.Add(4)
                        arr.Add(ch)
                        arr.AddRange(Bin.BinFunctions.ConvertIntegerToByteBE(toRGB(Palette(bg))))
                        lastBG = bg
                    Else
                        arr.Add(ch)
                    End If
                Next
            Next
        End If

        Return arr.ToArray
    End Function

    ''' <summary>
    ''' Errors while building the bytes are not caught here. Only deleting or writing the file is
    ''' guarded, and a failure there returns False.
    ''' </summary>
    Public Function SaveFile(ocan As ICanvas, sFile As String, Optional opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        Dim abData() As Byte
        abData = GetBytes(ocan, opt)
        Try
            If File.Exists(sFile) Then File.Delete(sFile)
            File.WriteAllBytes(sFile, abData)
            Return True
        Catch err As Exception
            Return False
        End Try

    End Function

End Class
