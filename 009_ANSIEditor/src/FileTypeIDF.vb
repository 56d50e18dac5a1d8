Imports System.IO.Path
Imports System.Drawing
Imports System.Windows.Forms
''' <summary>
''' Converts between a character canvas and a byte layout: a 12-byte header, cell data (with word 1
''' run codes), 4096 font bytes and a 48-byte 6-bit palette, optionally followed by a SAUCE record.
''' </summary>
Public Class FileTypeIDF
    Implements IFileFormat


    ''' <summary>
    ''' The oSauce property setter replaces this object. GetBytes(ICanvas) overwrites it with the
    ''' canvas's SAUCE before saving.
    ''' </summary>
    Private WithEvents _oSauce As New SauceMeta
    ''' <summary>
    ''' Changed only through SetState, so StateChanged fires once per real transition.
    ''' </summary>
    Private _State As eStatus = eStatus.NewObject
    Private Colors() As Color
    ''' <summary>
    ''' Percent per byte during load, set to 100 / UBound(aFile). For example, UBound 10000 gives
    ''' 0.01, so after 5000 cell bytes the progress is 50.
    ''' </summary>
    Private multiplier As Double = 0
    ''' <summary>
    ''' Last percentage reported. ProgressChanged is raised only when the rounded value rises above
    ''' it.
    ''' </summary>
    Private iLastPos As Integer = 0
    ''' <summary>
    ''' Stays -1 until a canvas load sets 8 by 16.
    ''' </summary>
    Private _FontWidth As Integer = -1
    Private _FontHeight As Integer = -1

    ''' <summary>
    ''' Row count. The canvas loader sets it from the decoded cells and GetBytes(ICanvas) sets it
    ''' from the canvas. PrepareHeader and the page encoder both read it.
    ''' </summary>
    Public LinesUsed As Integer = 0
    ''' <summary>
    ''' Byte cursor of the canvas loader. Before cell decoding it is briefly reused to hold the font
    ''' offset.
    ''' </summary>
    Public iLoop As Integer = 0
    ''' <summary>
    ''' The canvas loader resets both positions to 0. Afterwards Ypos holds the last row written,
    ''' which is used to trim the page height.
    ''' </summary>
    Public XPos As Integer = 1
    Public Ypos As Integer = 1

    Public Event ProgressChanged(ByVal sender As IFileFormat, ByVal Percentage As Integer) Implements IFileFormat.ProgressChanged

    Public Event LoadFinished(ByVal sender As IFileFormat, ByVal e As EventArgs) Implements IFileFormat.LoadFinished
    Public Event StateChanged(ByVal sender As IFileFormat, ByVal NewState As eStatus) Implements IFileFormat.StateChanged

    Private _ScreenCanvas As IScreenCharPage = Nothing
    ''' <summary>
    ''' Column count. It is passed to the canvas as AnsiWidth on load, replaced by the decoded line
    ''' length, and re-chosen as 80, 160 or the used width on save.
    ''' </summary>
    Private _maxX As Integer = 80
    Private _bHasSauce As Boolean = False
    Private _FileName As String = ""

    Public Property ScreenCanvas As IScreenCharPage Implements IFileFormat.ScreenCanvas
        Set(value As IScreenCharPage)
            _ScreenCanvas = value
        End Set
        Get
            Return _ScreenCanvas
        End Get
    End Property
    Public Property maxX As Integer Implements IFileFormat.maxX
        Set(value As Integer)
            _maxX = value
        End Set
        Get
            Return _maxX
        End Get
    End Property
    Public Property bHasSauce As Boolean Implements IFileFormat.bHasSauce
        Set(value As Boolean)
            _bHasSauce = value
        End Set
        Get
            Return _bHasSauce
        End Get
    End Property
    Public Property oSauce() As ISauceMeta Implements IFileFormat.oSauce
        Set(value As ISauceMeta)
            _oSauce = value
        End Set
        Get
            Return _oSauce
        End Get
    End Property
    Public Property FileName As String Implements IFileFormat.FileName
        Set(value As String)
            _FileName = value
        End Set
        Get
            Return _FileName
        End Get
    End Property

    Public Property FontWidth As Integer Implements IFileFormat.FontWidth
        Set(value As Integer)
            _FontWidth = value
        End Set
        Get
            Return _FontWidth
        End Get
    End Property

    Public Property FontHeight As Integer Implements IFileFormat.FontHeight
        Set(value As Integer)
            _FontHeight = value
        End Set
        Get
            Return _FontHeight
        End Get
    End Property

    Public ReadOnly Property State As eStatus Implements IFileFormat.State
        Get
            Return _State
        End Get
    End Property
    ''' <summary>
    ''' Ignores a state equal to the current one, so repeated calls with LoadFile raise the event
    ''' only once.
    ''' </summary>
    Private Sub SetState(newState As eStatus)
        If Not newState.Equals(_State) Then
            _State = newState
            RaiseEvent StateChanged(Me, _State)
        End If
    End Sub
    Public Sub New()


    End Sub


    Public Sub New(w As Integer)

    End Sub
    ''' <summary>
    ''' Returns Nothing when the file does not exist. Otherwise it prepends the null pad bytes
    ''' before handing the data to LoadPadded with the current maxX.
    ''' </summary>
    Public Function Load(sFile As String) As SauceMeta
        _FileName = sFile
        Dim aFile As Byte()
        Dim oSau As SauceMeta = Nothing
        If (System.IO.File.Exists(sFile) = True) Then
            aFile = Bin.ReadBinaryFile(sFile)
            oSau = LoadPadded(Me, Bin.MergeByteArrays(Bin.NullByteArray, aFile), maxX)
        End If
        Return oSau
    End Function
    Public Function Load(aFile As Byte()) As SauceMeta
        _FileName = "New.ADF"
        Return LoadPadded(Me, Bin.MergeByteArrays(Bin.NullByteArray, aFile), maxX)
    End Function

    ''' <summary>
    ''' With a canvas, runs the canvas loader and returns the SAUCE it put on the canvas. Without
    ''' one, it falls back to the path-only overload.
    ''' </summary>
    Public Function Load(sFile As String, Optional ByVal canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        _FileName = sFile
        If Not canvas Is Nothing Then Load(canvas, sFile) Else _
            Return Load(sFile)
        Return canvas.oSauce
    End Function
    Public Function Load(aFile As Byte(), Optional ByVal canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = "New.IDF"
        If Not canvas Is Nothing Then Load(canvas, aFile) Else _
            Return Load(aFile)
        Return canvas.oSauce
    End Function

    ''' <summary>
    ''' Main loader for a canvas. It reads the source, strips SAUCE, reads the header, then decodes
    ''' the palette, font and cells in that order. It fills the canvas and raises state, progress
    ''' and finish events on the way.
    ''' </summary>
    Public Sub Load(ByVal ocan As ICanvas, ByVal oFile As Object) Implements IFileFormat.Load

        SetState(eStatus.LoadFile)

        Dim aFile As Byte()
        Dim aTmpFile As Byte() = {}
        Dim FileName As String = "NEW.IDF"

        ' Accepts a path or a byte array. Any other type leaves after only the LoadFile state
        ' change. A missing file continues with an empty array.
        If TypeOf oFile Is String Then
            FileName = CType(oFile, String)
            If System.IO.File.Exists(FileName) = True Then aTmpFile = Bin.ReadBinaryFile(FileName)
        ElseIf Not TypeOf oFile Is Byte() Then
            Exit Sub
        Else
            aTmpFile = CType(oFile, Byte())
        End If
        SetState(eStatus.LoadFile)
        ' After this prepend, each index is the file offset plus one. That is why the header ID is
        ' read from index 1 and x1 from index 5.
        aFile = Bin.MergeByteArrays(Bin.NullByteArray, aTmpFile)
        Me.FileName = FileName

        If ocan Is Nothing Then Exit Sub
        Dim oSauce As New SauceMeta
        Dim tmp As Byte()


        ' The SAUCE record is removed first, so the font and palette offsets, which are counted
        ' back from the end of the array, land on the real trailing data.
        If oSauce.HasSauce(aFile) = True Then
            ocan.oSauce = oSauce
            '-- Remove Sauce Data
            tmp = oSauce.StripOffSauceTag(aFile, oSauce.SauceStart, oSauce.SauceLength)
            aFile = tmp
        Else
            ocan.oSauce = Nothing
        End If

        Dim oHead As New IDFHeader(Nothing)
        ' 1 pad byte plus 4 ID bytes plus four 2-byte words makes 13. Shorter data keeps the
        ' zeroed header.
        If aFile.Length >= 13 Then
            Array.ConstrainedCopy(aFile, 1, oHead.ID, 0, 4)
            oHead.x1 = Bin.ConvertByteArrayToUInt16(Bin.GetByteArraySection(aFile, 5, 2))
            oHead.y1 = Bin.ConvertByteArrayToUInt16(Bin.GetByteArraySection(aFile, 7, 2))
            oHead.x2 = Bin.ConvertByteArrayToUInt16(Bin.GetByteArraySection(aFile, 9, 2))
            oHead.y2 = Bin.ConvertByteArrayToUInt16(Bin.GetByteArraySection(aFile, 11, 2))
        End If

        ocan.FileName = FileName
        ' Undo tracking is off while cells are written one by one, and it is switched back on
        ' before PageSaved.
        ocan.Scr.trapUndo = False

        _FontWidth = 8 : _FontHeight = 16
        Colors = ocan.CustomPal
        If ocan.AnsiWidth <> Me.maxX Then ocan.AnsiWidth = Me.maxX
        multiplier = 0
        iLastPos = 0
        LinesUsed = 0

        If Win32Imports.GetInputState Then Application.DoEvents()

        'read byte values
        If Not aFile Is Nothing AndAlso UBound(aFile) > 0 AndAlso aFile.Length >= 13 + (256 * 16) + (16 * 3) Then
            iLoop = 1
            SetState(eStatus.ImportFile)
            RaiseEvent ProgressChanged(Me, 0)
            ' x2 is the last column index, so x2 = 79 gives 80 cells per line.
            Dim LineLen As Integer = (oHead.x2 + 1)
            ' do palette here
            multiplier = 100 / UBound(aFile)
            Dim cPal(0 To 15) As Color, Offset2 As Integer
            For i As Integer = 0 To 15
                ' The palette is the final 48 bytes: 16 entries of R, G, B, 3 bytes each.
                Offset2 = (aFile.Length - (16 * 3)) + (i * 3)
                ' Expands 6-bit channels to 8 bits by shifting left 2 and copying the top bits
                ' down. For example, 63 becomes 252 Or 3 = 255, and 32 becomes 128 Or 2 = 130.
                cPal(i) = Color.FromArgb(255, aFile(Offset2 + 0) << 2 Or aFile(Offset2 + 0) >> 4, aFile(Offset2 + 1) << 2 Or aFile(Offset2 + 1) >> 4, aFile(Offset2 + 2) << 2 Or aFile(Offset2 + 2) >> 4)
            Next
            ocan.bHasCustomPal = True
            ocan.CustomPal = cPal


            Dim h As Integer = 8
            Dim w As Integer = 16, chars As Integer = 256
            ' A buffer of a 6-byte prefix plus 256 glyphs of w = 16 bytes. Byte 0 is 8, byte 5 is
            ' 1, and bytes 2 to 3 hold w little-endian. PrepareFont skips exactly these 6 bytes
            ' when saving.
            Dim sParse(0 To (chars * w + 6 - 1)) As Byte
            sParse(0) = 8 : sParse(5) = 1 : Bin.WriteBytesToByteArray(sParse, Bin.ConvertWordToByteLE(w), 2)
            ' The font sits immediately before the palette, at length − 48 − 4096.
            iLoop = (aFile.Length - (16 * 3)) - (256 * w)
            Array.ConstrainedCopy(aFile, iLoop, sParse, 6, (chars * w))
            Dim oFnt As New Fonts.FntMgr_FontCharSet(sParse, FileName, h, w, 0, 1, -1, 0, 255, "", "", "")
            ocan.bHasCustomFnt = True
            ocan.CustomFont = New Fonts.FntMgr.SystemFont(oFnt, False, ocan.CustomPal)

            ' Cell data runs from index 13 up to the start of the font.
            iLoop = 13
            XPos = 0
            Ypos = 0
            Dim aTmp As New List(Of Byte)
            ' Two bytes per cell for y2+1 rows caps the decoded output. For example, 80 columns
            ' and 25 rows give 4000.
            Dim MaxBytes As Long = CLng(LineLen) * (oHead.y2 + 1) * 2
            While iLoop < aFile.Length - ((256 * 16) + (16 * 3)) AndAlso aTmp.Count < MaxBytes
                ' do a check for $01 sequence codes here
                If Bin.ConvertByteArrayToUInt16(Bin.GetByteArraySection(aFile, iLoop, 2)) = &H1 Then
                    'Run length encoding enabled
                    Dim oCnt As UShort = Bin.ConvertByteArrayToUInt16(Bin.GetByteArraySection(aFile, (iLoop + 2), 2))
                    Dim iCnt As Integer = (CInt(oCnt) And 255)
                    Dim aBg As Byte = aFile(iLoop + 4), afBg As Byte = aFile(iLoop + 5)
                    If oCnt > 0 Then
                        For i As Integer = 0 To (oCnt - 1)
                            If aTmp.Count >= MaxBytes Then Exit For
                            aTmp.Add(aBg)
                            aTmp.Add(afBg)
                        Next
                        iLoop += 4
                    End If
                Else
                    Dim aTch As Byte = aFile(iLoop), afTch As Byte = aFile(iLoop + 1)
                    aTmp.Add(aTch)
                    aTmp.Add(afTch)
                End If
                iLoop += 2

            End While
            ' "/" is floating division, rounded on conversion. For example, 4000 bytes at 80
            ' columns give 2000 / 80 × 2 = 50.
            Dim MaxY As Integer = aTmp.Count / 2 / LineLen * 2
            Dim PageWidth As Integer = LineLen
            _maxX = PageWidth
            LinesUsed = MaxY
            ocan.PageSize() = New MySize(PageWidth, MaxY)
            Dim yEntry As Integer = 0
            XPos = 0
            Ypos = 0
            While yEntry < aTmp.Count
                ' Wraps to the next row after PageWidth cells.
                If XPos >= PageWidth Then XPos = 0 : Ypos += 1
                Dim ach As Byte = aTmp(yEntry)
                Dim aAttr As Byte = aTmp(yEntry + 1)
                Dim iBg As Integer, ifg As Integer
                ' The high nibble is the background and the low nibble the foreground. For
                ' example, &H1F gives background 1 and foreground 15.
                iBg = (aAttr And 240) >> 4
                ifg = aAttr And 15
                ocan.Scr(XPos, Ypos).Update(ach, ifg, iBg, False)
                XPos += 1
                yEntry += 2
                If Math.Round((multiplier * yEntry), 0) > iLastPos Then
                    iLastPos = Math.Round((multiplier * yEntry), 0)
                    RaiseEvent ProgressChanged(Me, iLastPos)
                End If
                ' Yields to the message loop only when input is pending, which keeps the window
                ' responsive during long imports.
                If Win32Imports.GetInputState Then Application.DoEvents()
            End While
        End If

        ' Only shrinks the page to the last written row. It never grows it.
        If Ypos < ocan.Scr.Height - 1 Then ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
        ocan.Scr.trapUndo = True
        ocan.Scr.PageSaved()
        Me._ScreenCanvas = ocan.Scr
        SetState(eStatus.ImportCompleted)
        RaiseEvent LoadFinished(Me, EventArgs.Empty)
        ocan.Scr.Refresh()
    End Sub


    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
    End Sub
    ''' <summary>
    ''' In-memory header: 4 ID bytes and four 16-bit values. New(o) exists so that ID gets 4 bytes
    ''' before the ConstrainedCopy into it, since a structure cannot declare a parameterless
    ''' constructor.
    ''' </summary>
    Public Structure IDFHeader
        <VBFixedArray(3)>
        Dim ID() As Byte ' = 4
        Dim x1 As UInt16 ' = 2
        Dim y1 As UInt16 ' = 2
        Dim x2 As UInt16 ' = 2
        Dim y2 As UInt16 ' = 2
        Sub New(o As Object)
            ID = {&H0, &H0, &H0, &H0}
        End Sub
    End Structure
    ''' <summary>
    ''' Builds the 12-byte header: byte 4, then "1.4", then x1 and y1 as zero words, x2 = _maxX−1
    ''' and y2 = LinesUsed−1 little-endian. For example, 80 by 25 writes 4F 00 18 00, which the
    ''' loader reads back as LineLen 80.
    ''' </summary>
    Private Function PrepareHeader() As Byte()
        Dim s(11) As Byte
        s(0) = 4 'version
        s(1) = Asc("1"c)
        s(2) = Asc("."c)
        s(3) = Asc("4"c)
        '-----------------
        s(4) = &H0 : s(5) = &H0 : s(6) = &H0 : s(7) = &H0

        Dim maxX As Integer = (_maxX - 1)
        Dim maxY As Integer = LinesUsed - 1
        Bin.UpdateByteArray(s, Bin.ConvertWordToByteLE(maxX), 8)
        Bin.UpdateByteArray(s, Bin.ConvertWordToByteLE(maxY), 10)


        Return s
    End Function
    ''' <summary>
    ''' Writes 16 colours as 3 bytes each. It requires at least 16 entries in p.
    ''' </summary>
    Private Function PreparePalette(p() As Color) As Byte()
        Dim tmp(47) As Byte, bytes() As Byte, DestPos As Integer
        For i As Integer = 0 To 15
            DestPos = (i * 3)

            bytes = ColorTo6BitArray(p(i))
            Bin.UpdateByteArray(tmp, bytes, DestPos)
        Next
        Return tmp
    End Function
    Private Function PrepareFont(f As ISystemFont) As Byte()
        Dim tmp(4095) As Byte

        Array.ConstrainedCopy(f.FontBits, (6), tmp, 0, (4096))
        Return tmp
    End Function
    ''' <summary>
    ''' The reverse of the load expansion: 255 &gt;&gt; 2 = 63, and 130 &gt;&gt; 2 = 32.
    ''' </summary>
    Private Function ColorTo6BitArray(c As Color) As Byte()
        Dim bytes(2) As Byte
        bytes(0) = c.R >> 2
        bytes(1) = c.G >> 2
        bytes(2) = c.B >> 2
        Return bytes
    End Function

    ' Idea from here -- http://en.wikipedia.org/wiki/Run-length_encoding
    Private Function SeqCount(al As IScreenCharLine, xOffset As Integer, maxX As Integer, ByVal hs As Byte, Optional ByVal spc As Byte = 32) As Integer
        Dim iCnt As Integer = 1 'Count of same character seq, but since we are at index 0 then it MUST be at least 1
        Dim Done As Boolean = False


        Dim aTch As Byte = CType(al(xOffset).DosChar, Byte)
        Dim afTch As Byte = CType(al(xOffset).ForeColor, Byte)
        Dim aNbg As Byte = CType(al(xOffset).BackColor, Byte)

        Dim TmpTch As Byte = 0, TmpfTch As Byte = 0, TmpTnbg As Byte = 0
        If aTch = hs Then
            aTch = spc
        End If

        Dim final As Integer = xOffset
        While Done = False
            If maxX > final + 1 Then
                final += 1
                TmpTch = CType(al(final).DosChar, Byte)
                TmpfTch = CType(al(final).ForeColor, Byte)
                TmpTnbg = CType(al(final).BackColor, Byte)
                If TmpTch = hs Then
                    TmpTch = spc
                End If
                If TmpTch = aTch And TmpfTch = afTch And TmpTnbg = aNbg Then
                    iCnt += 1
                Else
                    Done = True
                End If
            Else
                Done = True
            End If
        End While

        Return iCnt
    End Function
    Public ReadOnly Property CanSave As Boolean Implements IFileFormat.CanSave
        Get
            Return _CanSave
        End Get
    End Property

    Private _CanSave As Boolean = True
    ''' <summary>
    ''' Pauses the paint timer and saves the UnsavedChanges flag, restoring both afterwards. It
    ''' writes, in order, the header, the cells, the font and the palette, and appends SAUCE when
    ''' the canvas has one.
    ''' </summary>
    Public Function GetBytes(oCan As ICanvas, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes


        Dim Paused As Boolean = GlobalSupport.GlobalSupport_Variables.oPaintSettings.PauseTimer
        If GlobalSupport.GlobalSupport_Variables.oPaintSettings.PauseTimer = False Then GlobalSupport.GlobalSupport_Variables.oPaintSettings.PauseTimer = True


        Dim aBytes(), aFont(), aPal(), aTmp() As Byte


        Dim unsavedChanges As Boolean = oCan.UnsavedChanges
        oCan.UnsavedChanges = False
        Dim width As Integer = CInt(oCan.ColumnsUsed(True))
        ' For example, 100 used columns save as 160, and 200 save as 200.
        If width <= 80 Then _maxX = 80 Else If width <= 160 Then _maxX = 160 Else _maxX = width
        LinesUsed = CInt(oCan.LinesUsed(False))

        aBytes = PrepareHeader()

        aFont = PrepareFont(oCan.CustomFont)
        aPal = PreparePalette(oCan.CustomPal)
        aTmp = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32)
        aBytes = Bin.MergeByteArrays(aBytes, aTmp)

        aBytes = Bin.MergeByteArrays(aBytes, aFont)
        aBytes = Bin.MergeByteArrays(aBytes, aPal)
        oSauce = oCan.oSauce
        If Not oSauce Is Nothing Then
            ' FileSize is the length before the SAUCE bytes are appended.
            oSauce.FileSize = aBytes.Length
            oSauce.TInfo1 = _maxX
            oSauce.TInfo2 = LinesUsed
            aBytes = Bin.MergeByteArrays(aBytes, oSauce.toByteArray())
        End If
        oCan.UnsavedChanges = unsavedChanges
        If Paused = False Then GlobalSupport.GlobalSupport_Variables.oPaintSettings.PauseTimer = False
        Return aBytes

    End Function
    ''' <summary>
    ''' Uses the page's own hard space and end marker with space (32) as the blank.
    ''' </summary>
    Public Function GetBytes(oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function
    Public Function GetBytes(oScr As IScreenCharPage, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function
    ''' <summary>
    ''' Encodes LinesUsed rows of maxX cells. Columns past the page width become the blank character
    ''' on attribute 7. Hard spaces and end markers are written as spcchar.
    ''' </summary>
    Public Function GetBytes(oScr As IScreenCharPage, hardspc As Byte, endchar As Byte, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim aBytes As New List(Of Byte), h = LinesUsed - 1
        If maxX >= 0 And h >= 0 Then
            Dim iCnt As Integer, aTch As Byte, afTch As Byte, aNbg As Byte, SeqRepeat As Integer
            Dim c As IScreenChar
            For y As Integer = 0 To h
                For x As Integer = 0 To (maxX - 1)
                    ' Cells beyond the row are blank cells (spcchar, 7 on 0), written one by one.
                    aTch = spcchar : afTch = 7 : aNbg = 0 : SeqRepeat = 1
                    If x < oScr.Width Then
                        c = oScr(x, y)
                        aNbg = CByte(c.BackColor)
                        afTch = CByte(c.ForeColor)
                        aTch = c.DosChar
                        If aTch = hardspc Or aTch = endchar Then aTch = spcchar

                        ' ADF Compression Checking
                        SeqRepeat = SeqCount(oScr.Item(y), x, Math.Min(_maxX, oScr.Width), hardspc, spcchar)
                    End If
                    ' A character 1 in colour 0 on 0 would read as the run code, so it goes in a run.
                    If (SeqRepeat > 3) Or (aTch = 1 And aNbg = 0 And afTch = 0) Then
                        aBytes.AddRange(Bin.ConvertWordToByteLE(&H1))
                        aBytes.AddRange(Bin.ConvertWordToByteLE(CUShort(SeqRepeat)))
                        aBytes.Add(aTch)
                        ' Packs the background into the high nibble and the foreground into the
                        ' low nibble. For example, background 1 and foreground 15 give "1F", which
                        ' is 31.
                        aBytes.Add(CByte(Convert.ToInt32(Hex(aNbg) & Hex(afTch), 16)))
                        ' Skips the rest of the run. The For step adds the final 1.
                        x += (SeqRepeat - 1)
                    Else
                        aBytes.Add(aTch)
                        aBytes.Add(CByte(Convert.ToInt32(Hex(aNbg) & Hex(afTch), 16)))
                    End If
                Next
            Next
        End If
        Return aBytes.ToArray()
    End Function
    ''' <summary>
    ''' Any exception during the delete or write returns False. GetBytes runs before the Try.
    ''' </summary>
    Public Function SaveFile(ocan As ICanvas, sFile As String, Optional opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        Dim b() As Byte = GetBytes(ocan, opt)
        Try
            If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
            IO.File.WriteAllBytes(sFile, b)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
End Class
