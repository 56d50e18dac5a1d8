Imports System.Drawing
Imports System.Windows.Forms
Imports ANSI_Editor.GlobalSupport

Partial Public Class FileTypeXBIN
    Implements IFileFormat

    ''' <summary>
    ''' Each member matches the top two bits of a run byte as CompressionInfo reads them: 00
    ''' NoCompression, 01 CharCompression, 10 AttribCompression and 11 CharAndAttribCompression.
    ''' </summary>
    Enum eCompressionType
        NoCompression
        CharCompression
        AttribCompression
        CharAndAttribCompression
    End Enum

    ''' <summary>
    ''' Bit values tested with And against XBINHead.Flags. Load gives up on Chars512. PrepareHeader
    ''' writes 8, 2 and 1 as literals, which match NonBlink, Font and Palette.
    ''' </summary>
    Enum eFlags
        Palette = 1
        Font = 2
        Compress = 4
        NonBlink = 8
        Chars512 = 16
    End Enum

    ''' <summary>
    ''' Maps the 11-byte header. Bytes 0-3 are the ID, byte 4 is the EOF character, bytes 5-6 are
    ''' the width, bytes 7-8 are the height, byte 9 is the font height and byte 10 is the flag byte.
    ''' </summary>
    Public Structure XBINHead
        <VBFixedString(4)>
        Public ID As String '#4 = "XBIN"
        <VBFixedString(1)>
        Public EOFChar As String
        Public Width As Short
        Public Height As Short
        Public FontSize As Byte
        Public Flags As Byte

        Public Sub New(bte As Byte())
            ' For any other length every field keeps its default, so ID stays Nothing and Width,
            ' Height and Flags stay 0.
            If bte.Length = 11 Then
                Me.ID = Bin.BinFunctions.ByteArrayToString(Bin.BinFunctions.GetByteArraySection(bte, 0, 4))
                Me.EOFChar = Chr(bte(4))
                ' PrepareHeader writes these words with ConvertWordToByteLE, so a saved file reads
                ' back correctly only if this conversion uses the same byte order.
                Me.Width = Bin.BinFunctions.ConvertByteArrayToShort(Bin.BinFunctions.GetByteArraySection(bte, 5, 2))
                Me.Height = Bin.BinFunctions.ConvertByteArrayToShort(Bin.BinFunctions.GetByteArraySection(bte, 7, 2))
                Me.FontSize = bte(9)
                Me.Flags = bte(10)
            End If
        End Sub

    End Structure

    ''' <summary>
    ''' A plain RGB triple used by Pal. Converting to Color always gives alpha 255, and converting
    ''' from Color drops the alpha.
    ''' </summary>
    Public Structure Col
        Public R As Byte
        Public G As Byte
        Public B As Byte
        Public Sub New(rc As Byte, rg As Byte, rb As Byte)
            Me.R = rc
            Me.G = rg
            Me.B = rb
        End Sub
        Public Sub New(c As Color)
            Me.R = c.R
            Me.G = c.G
            Me.B = c.B
        End Sub

        Public Sub New(c As Col)
            Me.R = c.R
            Me.G = c.G
            Me.B = c.B
        End Sub

        Public Overloads Shared Widening Operator CType(c As Col) As Color
            Return Color.FromArgb(255, c.R, c.G, c.B)
        End Operator
        Public Overloads Shared Narrowing Operator CType(c As Color) As Col
            Return New Col(c)
        End Operator

    End Structure

    ''' <summary>
    ''' A palette kept as Col entries. A Pal made with no arguments, as Load does, has Colors set to
    ''' Nothing until BytesToPal replaces it.
    ''' </summary>
    Public Structure Pal
        Public Colors() As Col
        Public Sub New(size As Integer)
            ReDim Me.Colors(size - 1)
        End Sub
        Public Sub New(c As Color())
            ReDim Me.Colors(c.Length - 1)
            For i As Integer = 0 To c.Length - 1
                Me.Colors(i) = c(i)
            Next
        End Sub

        ''' <summary>
        ''' Copies each entry through Col's widening operator, so every resulting Color is opaque.
        ''' Colors must not be Nothing here.
        ''' </summary>
        Public Overloads Shared Widening Operator CType(p As Pal) As Color()
            Dim tcc(p.Colors.Length - 1) As Color
            For i As Integer = 0 To p.Colors.Length - 1
                tcc(i) = p.Colors(i)
            Next
            Return tcc
        End Operator
        Public Overloads Shared Narrowing Operator CType(c As Color()) As Pal
            Return New Pal(c)
        End Operator
    End Structure

    ''' <summary>
    ''' Decodes the single byte that starts each run in a compressed image into a run type and a
    ''' count.
    ''' </summary>
    Public Class CompressionInfo
        Public Property Compression As eCompressionType = eCompressionType.NoCompression
        Public Property Repeat As Byte = 1

        Public Sub New()

        End Sub
        Public Sub New(bte As Byte)
            Me.New()
            ' Padding to 8 digits keeps the leading zeros, so Left(b, 2) always reads the top two
            ' bits. For example 0x85 gives "10000101": "10" means AttribCompression, and 000101 is
            ' 5, so Repeat is 6. Repeat therefore ranges from 1 to 64.
            Dim b As String = Bin.BinFunctions.ConvertInteger2Binary(bte).PadLeft(8, "0")
            Select Case Left(b, 2)
                Case "00"
                    Compression = eCompressionType.NoCompression
                Case "01"
                    Compression = eCompressionType.CharCompression
                Case "10"
                    Compression = eCompressionType.AttribCompression
                Case "11"
                    Compression = eCompressionType.CharAndAttribCompression
            End Select
            Repeat = Bin.BinFunctions.ConvertBinary2Integer(Right(b, 6)) + 1
        End Sub
    End Class

    Public Class CharAttribute
        Public Property ForeColor As Byte = 0
        Public Property BackColor As Byte = 0

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Splits an attribute byte into nibbles, with the high nibble as background and the low
        ''' nibble as foreground. For example 0x1F gives Back 1 and Fore 15. 0x07 formats as "7", is
        ''' padded to "07", and gives Back 0 and Fore 7.
        ''' </summary>
        Public Sub New(bte As Byte)
            Me.New
            Dim b As String = bte.ToString("X").PadLeft(2, "0")
            Me.BackColor = CInt("&H" & Left(b, 1))
            Me.ForeColor = CInt("&H" & Right(b, 1))
        End Sub


    End Class

    Public Property oSauce As ISauceMeta Implements IFileFormat.oSauce
    Public Property bHasSauce As Boolean Implements IFileFormat.bHasSauce
    Public Property FileName As String Implements IFileFormat.FileName
    Public Property ScreenCanvas As IScreenCharPage Implements IFileFormat.ScreenCanvas
    ''' <summary>
    ''' Row count of the image. Load sets it from the header height and GetBytes sets it from the
    ''' canvas; the cell writer and PrepareHeader both read it.
    ''' </summary>
    Public LinesUsed As Integer

    Public Property maxX As Integer Implements IFileFormat.maxX

    Dim Colors As Color()
    ''' <summary>
    ''' Progress state for the decode loop. Percent is multiplier times the byte position, and
    ''' iLastPos is the last percent reported.
    ''' </summary>
    Dim multiplier As Double = 0.0
    Dim iLastPos As Integer = 0

    Public Sub New()
        oSauce = New SauceMeta
        bHasSauce = False
        FileName = ""
        ScreenCanvas = Nothing
        LinesUsed = 0
        maxX = 0
    End Sub


    Public Shadows Event ProgressChanged(sender As IFileFormat, percent As Integer) Implements IFileFormat.ProgressChanged
    Public Shadows Event LoadFinished(sender As IFileFormat, e As EventArgs) Implements IFileFormat.LoadFinished
    Public Shadows Event StateChanged(sender As IFileFormat, newState As eStatus) Implements IFileFormat.StateChanged


    ''' <summary>
    ''' Returns Nothing when the file does not exist. Otherwise the file bytes go, behind the
    ''' NullByteArray prefix, to LoadAnsi instead of to the canvas decoder below.
    ''' </summary>
    Public Function Load(sFile As String) As SauceMeta
        FileName = sFile

        Dim a As Byte()
        Dim oSauce As SauceMeta = Nothing
        If IO.File.Exists(sFile) Then
            a = Bin.BinFunctions.ReadBinaryFile(sFile)
            oSauce = LoadAnsi(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, a))
        End If
        Return oSauce
    End Function

    Public Function Load(aFile As Byte()) As SauceMeta
        FileName = "New.XB"
        Return LoadAnsi(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, aFile))
    End Function

    ''' <summary>
    ''' Main XBIN decoder. It gets the bytes, reads the header, the optional palette and the
    ''' optional font, draws the cells onto ocan.Scr, reads any trailing SAUCE record, and finishes
    ''' at LoadEnd.
    ''' </summary>
    Public Sub Load(ocan As ICanvas, oFile As Object) Implements IFileFormat.Load
        SetState(eStatus.LoadFile)
        Dim a As Byte()
        Dim aImp() As Byte = {}
        Dim iPos As Long
        Dim Head As XBINHead
        Dim Pal As Pal
        Dim iXpos As Integer = 0
        Dim iYpos As Integer = 0
        Dim sFileName As String = "NEW.XB"

        'Determine how to load binary data
        If TypeOf oFile Is String Then
            sFileName = CStr(oFile)
            If IO.File.Exists(sFileName) Then
                aImp = Bin.BinFunctions.ReadBinaryFile(sFileName)
            End If
        ElseIf TypeOf oFile Is Byte() Then
            aImp = oFile
        Else
            ' Any other input type returns with only the LoadFile state set and raises no
            ' LoadFinished.
            Exit Sub
        End If

        SetState(eStatus.LoadFile)
        ' Header reads start at index 1, so the code relies on this prefix being exactly one byte.
        a = Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, aImp)
        FileName = sFileName

        'Canvas is nothing, Class can be used without Canvas
        If ocan Is Nothing Then Exit Sub

        ocan.FileName = sFileName
        ocan.oSauce = Nothing
        ' Undo recording is off while thousands of cells are written. LoadEnd turns it back on.
        ocan.Scr.trapUndo = False

        Head = New XBINHead
        Pal = New Pal

        'Character 26 is EOF Char
        iXpos = 0
        iYpos = 0
        iPos = 0

        ' Input too short for the prefix plus an 11-byte header skips decoding and goes straight
        ' to LoadEnd, which still raises LoadFinished.
        If a.Length > 11 Then
            'Header has to have at least 11 bytes
            Dim temp(10) As Byte
            Array.ConstrainedCopy(a, 1, temp, 0, 11)
            Try
                Head = BytesToHead(temp)
            Catch ex As Exception
                ' Header failures jump to LoadEnd, so the canvas is still finished. The Exit Sub
                ' lines in the palette and font blocks skip LoadEnd, which leaves trapUndo False
                ' and raises no LoadFinished.
                GoTo LoadEnd
            End Try
            If Head.ID.ToString <> "XBIN" Then GoTo LoadEnd
            If (Head.Flags And eFlags.Chars512) = eFlags.Chars512 Then
                'not supported
                GoTo LoadEnd
            End If
            ' A height of 0 passes this check. TerminateF is then True from the start, so no cells
            ' are read.
            If Head.Width <= 0 Or Head.Height < 0 Then GoTo LoadEnd
            maxX = Head.Width
            LinesUsed = Head.Height
            ocan.PageSize = New MySize(Head.Width, Head.Height)
            ' 12 is the one-byte prefix plus the 11 header bytes. The palette, font and cell data
            ' follow in that order.
            iPos = 12

            If (Head.Flags And eFlags.Palette) = eFlags.Palette Then
                ' The palette block is 16 colours of 3 bytes each, with channels stored as 0-63.
                If a.Length < 12 + 48 Then Exit Sub
                ReDim temp(47)
                Array.ConstrainedCopy(a, 12, temp, 0, 48)
                iPos += 48
                Try
                    Pal = BytesToPal(temp)
                Catch ex As Exception
                    Exit Sub
                End Try
                ocan.bHasCustomPal = True
                ocan.customPal = PalToColors(Pal)
            End If

            ' The font block holds 256 glyphs of FontSize bytes each, so FontSize 16 means 4096
            ' bytes. The glyphs are copied behind a six-byte prefix that has 8 at byte 0, 1 at
            ' byte 5 and the height as a word at byte 2. PrepareFont skips those same six bytes of
            ' FontBits when saving.
            If (Head.Flags And eFlags.Font) = eFlags.Font Then
                'Additional font
                Dim iADO As Integer = 8
                Dim iFX As Byte = Head.FontSize
                Dim iCnt As Integer = 256
                If a.Length < iPos + iCnt * iFX Then Exit Sub
                ReDim temp(6 + iCnt * iFX - 1)
                temp(0) = 8
                temp(5) = 1
                Bin.BinFunctions.WriteBytesToByteArray(temp, Bin.BinFunctions.ConvertWordToByteLE(iFX), 2)
                Array.ConstrainedCopy(a, iPos, temp, 6, iCnt * iFX)
                Dim tf As New Fonts.FntMgr_FontCharSet(temp, sFileName, iADO, iFX, 0, 1, -1, 0, 255, "", "", "")
                ocan.CustomFont = New Fonts.FntMgr.SystemFont(tf, False, If(ocan.bHasCustomPal, ocan.customPal, Nothing))
                iPos += (iCnt * iFX)
            End If

            'Draw Characters on Screen
            FontWidth = ocan.FontSize.Width
            FontHeight = ocan.FontSize.Height

            Colors = ocan.customPal
            Dim iCompressed As Boolean = False
            Dim bUseblinking As Boolean = True
            ' With NonBlink set, background values 8-15 stay as bright backgrounds. Otherwise each
            ' cell turns the high background bit into the blink flag.
            If (Head.Flags And eFlags.NonBlink) = eFlags.NonBlink Then
                bUseblinking = False
            End If
            If (Head.Flags And eFlags.Compress) = eFlags.Compress Then
                iCompressed = True
            End If


            ' The Do loop ends when iYpos reaches the header height, or earlier through Exit Do
            ' when the data runs out.
            Dim TerminateF As Boolean = (LinesUsed <= 0)
            Dim bCol As Byte = 7
            Dim bBackCol As Byte = 0
            Dim bAttr As Byte = 0
            Dim bChar As Byte = 32
            Dim JustOneCopy As CharAttribute = Nothing
            Dim CompressionInfoFlag As CompressionInfo = Nothing
            SetState(eStatus.ImportFile)
            RaiseEvent ProgressChanged(Me, 0)
            ' For example, UBound 1000 gives a multiplier of 0.1, so iPos 500 reports 50 percent.
            ' An event is raised only when the rounded percent goes up.
            multiplier = 100 / UBound(a)
            iLastPos = 0
            ' Each pass reads one record: a run when compressed, or a single cell otherwise. A run
            ' is cut short at the end of a row by Exit For, and the next byte is then read as a
            ' new record.
            Do Until TerminateF
                If iPos >= a.Length Then Exit Do
                If iCompressed Then
                    ' Every compressed record begins with one run byte, which is consumed here.
                    CompressionInfoFlag = New CompressionInfo(a(iPos))
                    iPos += 1
                    Select Case CompressionInfoFlag.Compression
                        Case eCompressionType.NoCompression
                            ' NoCompression holds Repeat literal character and attribute pairs,
                            ' two bytes per cell.
                            For i As Integer = 1 To CompressionInfoFlag.Repeat
                                If iPos + 1 >= a.Length Then Exit Do
                                bChar = a(iPos)
                                iPos += 1
                                JustOneCopy = New CharAttribute(a(iPos))
                                iPos += 1
                                bCol = JustOneCopy.ForeColor
                                bBackCol = JustOneCopy.BackColor
                                bAttr = 0
                                ' For example, background 9 with blinking on becomes background 1
                                ' with blink. bAttr 5 is the marker that passes True to Update.
                                If bBackCol > 7 And bUseblinking Then
                                    bBackCol = bBackCol - 8
                                    bAttr += 5
                                End If
                                ocan.Scr.Item(iXpos, iYpos).Update(bChar, bCol, bBackCol, IIf(bAttr = 5, True, False))
                                iXpos += 1
                                If iXpos = maxX Then
                                    iYpos += 1
                                    iXpos = 0
                                    Exit For
                                End If
                            Next
                        ' One attribute byte is shared by the next Repeat character bytes.
                        Case eCompressionType.AttribCompression
                            If iPos >= a.Length Then Exit Do
                            JustOneCopy = New CharAttribute(a(iPos))
                            iPos += 1
                            bCol = JustOneCopy.ForeColor
                            bBackCol = JustOneCopy.BackColor
                            bAttr = 0
                            If bBackCol > 7 And bUseblinking Then
                                bBackCol = bBackCol - 8
                                bAttr += 5
                            End If
                            For i As Integer = 1 To CompressionInfoFlag.Repeat
                                If iPos >= a.Length Then Exit Do
                                bChar = a(iPos)
                                iPos += 1
                                ocan.Scr.Item(iXpos, iYpos).Update(bChar, bCol, bBackCol, IIf(bAttr = 5, True, False))
                                iXpos += 1
                                If iXpos = maxX Then
                                    iYpos += 1
                                    iXpos = 0
                                    Exit For
                                End If
                            Next
                        ' One character byte is drawn with each of the next Repeat attribute
                        ' bytes.
                        Case eCompressionType.CharCompression
                            If iPos >= a.Length Then Exit Do
                            bChar = a(iPos)
                            iPos += 1
                            For i As Integer = 1 To CompressionInfoFlag.Repeat
                                If iPos >= a.Length Then Exit Do
                                JustOneCopy = New CharAttribute(a(iPos))
                                iPos += 1
                                bCol = JustOneCopy.ForeColor
                                bBackCol = JustOneCopy.BackColor
                                bAttr = 0
                                If bBackCol > 7 And bUseblinking Then
                                    bBackCol = bBackCol - 8
                                    bAttr += 5
                                End If
                                ocan.Scr.Item(iXpos, iYpos).Update(bChar, bCol, bBackCol, IIf(bAttr = 5, True, False))
                                iXpos += 1
                                If iXpos = maxX Then
                                    iYpos += 1
                                    iXpos = 0
                                    Exit For
                                End If
                            Next
                        ' A single pair is drawn Repeat times, so this record is always exactly
                        ' three bytes long.
                        Case eCompressionType.CharAndAttribCompression
                            If iPos + 1 >= a.Length Then Exit Do
                            bChar = a(iPos)
                            iPos += 1
                            JustOneCopy = New CharAttribute(a(iPos))
                            iPos += 1
                            bCol = JustOneCopy.ForeColor
                            bBackCol = JustOneCopy.BackColor
                            bAttr = 0
                            If bBackCol > 7 And bUseblinking Then
                                bBackCol = bBackCol - 8
                                bAttr += 5
                            End If
                            For i As Integer = 1 To CompressionInfoFlag.Repeat
                                ocan.Scr.Item(iXpos, iYpos).Update(bChar, bCol, bBackCol, IIf(bAttr = 5, True, False))
                                iXpos += 1
                                If iXpos = maxX Then
                                    iYpos += 1
                                    iXpos = 0
                                    Exit For
                                End If
                            Next
                    End Select
                Else
                    ' Uncompressed data is always two bytes per cell, and rows wrap at maxX.
                    If iPos + 1 >= a.Length Then Exit Do
                    bChar = a(iPos)
                    iPos += 1
                    JustOneCopy = New CharAttribute(a(iPos))
                    iPos += 1
                    bCol = JustOneCopy.ForeColor
                    bBackCol = JustOneCopy.BackColor
                    bAttr = 0
                    If bBackCol > 7 And bUseblinking Then
                        bBackCol = bBackCol - 8
                        bAttr += 5
                    End If
                    ocan.Scr.Item(iXpos, iYpos).Update(bChar, bCol, bBackCol, IIf(bAttr = 5, True, False))
                    iXpos += 1
                    If iXpos = maxX Then
                        iYpos += 1
                        iXpos = 0
                    End If
                End If
                If iYpos = LinesUsed Then
                    TerminateF = 1
                End If
                If Math.Round(multiplier * iPos, 0) > iLastPos Then
                    iLastPos = Math.Round(Math.Round(multiplier * iPos, 0))
                    RaiseEvent ProgressChanged(Me, iLastPos)
                End If
                ' Events are pumped only when input is waiting, which keeps the window responsive
                ' without slowing every cell.
                If Win32Imports.GetInputState <> 0 Then Application.DoEvents()
            Loop
            ' SAUCE detection after the cell data. The byte at iPos must be 26 (the EOF character)
            ' or 83 ('S'). iPlus shifts the five-byte window so that "SAUCE" is matched either
            ' way: with 26 it checks iPos+1 to iPos+5, and with 83 it checks iPos to iPos+4.
            If a.Length >= iPos + SauceMeta.RecordLength Then '128 = length of SAUCE record
                Dim iSauce As Integer = a(iPos)
                Dim strSauce As String = ""
                If iSauce = 26 Or iSauce = 83 Then
                    Dim iPlus As Integer = IIf(iSauce = 83, 1, 0)
                    If UBound(a) >= iPos + SauceMeta.RecordLength - iPlus Then
                        strSauce = ""
                        For c As Integer = 1 - iPlus To 5 - iPlus
                            strSauce += CStr(Chr(a(iPos + c)))
                        Next
                        If strSauce = "SAUCE" Then
                            ocan.oSauce = New SauceMeta
                            ' Moves iPos onto the 'S' of the record. GetFromByteArray then returns
                            ' the position after the record.
                            iPos += 1 - iPlus
                            iPos = ocan.oSauce.GetFromByteArray(a, iPos)
                            bHasSauce = True
                        End If
                    End If
                End If
            End If
        End If
' Every path that reaches here turns undo back on, marks the page saved, exposes the page through
' ScreenCanvas, and raises ImportCompleted and LoadFinished before redrawing.
LoadEnd:
        ocan.Scr.trapUndo = True
        ocan.Scr.PageSaved()
        _ScreenCanvas = ocan.Scr
        SetState(eStatus.ImportCompleted)
        RaiseEvent LoadFinished(Me, EventArgs.Empty)
        ocan.Scr.Refresh()
    End Sub

    ''' <summary>
    ''' Needs at least 48 bytes. Channels are copied as stored (0-63), and PalToColors scales them
    ''' later.
    ''' </summary>
    Public Function BytesToPal(bte As Byte()) As Pal
        Dim p As New Pal(16)
        For i As Integer = 0 To 15
            p.Colors(i).R = bte(i * 3)
            p.Colors(i).G = bte(i * 3 + 1)
            p.Colors(i).B = bte(i * 3 + 2)
        Next
        Return p
    End Function


    Public Function BytesToHead(bte As Byte()) As XBINHead
        Dim head As New XBINHead(bte)
        Return head
    End Function

    Public Sub Lset(ByRef Src As Object, ByRef Dst As Object)
        Dim Pointer As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(Src))
        System.Runtime.InteropServices.Marshal.StructureToPtr(Src, Pointer, False)
        Dst = System.Runtime.InteropServices.Marshal.PtrToStructure(Pointer, Dst.GetType)
        System.Runtime.InteropServices.Marshal.FreeHGlobal(Pointer)
    End Sub

    ''' <summary>
    ''' Scales 0-63 to 0-255. For example 32 gives 32*255/63 = 129.52, which rounds to 130. The
    ''' result always has 16 entries, and any entry p does not fill stays an empty Color.
    ''' </summary>
    Function PalToColors(ByVal p As Pal) As Color()
        Dim ret(15) As Color
        For i As Integer = 0 To p.Colors.Length - 1
            ' Saves made before wrote 64 for a full channel; Min reads that as 255 too.
            ret(i) = Color.FromArgb(255, Math.Min(255, p.Colors(i).R * 255 / 63), Math.Min(255, p.Colors(i).G * 255 / 63), Math.Min(255, p.Colors(i).B * 255 / 63))
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Builds one row of maxX blank cells (space, foreground 7, background 0). The last cell is
    ''' updated with 255. With maxX 0 the array is empty.
    ''' </summary>
    Public Function CreateNewLine() As ScreenChar()
        Dim aRet(maxX - 1) As ScreenChar
        For i As Integer = 0 To maxX - 1
            aRet(i) = New ScreenChar(32, 7, 0, False, False)
            If i = maxX - 1 Then
                aRet(i).Update(255)
            End If
        Next
        Return aRet
    End Function

    ''' <summary>
    ''' Writes the same 11-byte layout that XBINHead reads. The height comes from LinesUsed, so
    ''' GetBytes must set it first. Compress is never set, which matches the uncompressed cell
    ''' writer. The font height byte is written even without a custom font.
    ''' </summary>
    Private Function PrepareHeader(ByVal c As ICanvas) As Byte()
        Dim r As Byte() = {}
        ReDim r(10)
        Dim flags As Integer = 0
        Bin.BinFunctions.UpdateByteArray(r, Bin.BinFunctions.ConvertStringToByteArray("XBIN", "ascii"), 0)
        r(4) = 26
        Bin.BinFunctions.UpdateByteArray(r, Bin.BinFunctions.ConvertWordToByteLE(CType(c.PageSize.Width, UInt16)), 5)
        Bin.BinFunctions.UpdateByteArray(r, Bin.BinFunctions.ConvertWordToByteLE(CType(LinesUsed, UInt16)), 7)
        r(9) = c.CustomFont.Height
        If oPaintSettings.UseIceColors Then
            flags += 8
        End If
        If c.bHasCustomFnt Then flags += 2
        If c.bHasCustomPal Then flags += 1
        r(10) = flags
        Return r
    End Function
    ''' <summary>
    ''' Skips the six-byte prefix that Load builds in front of the glyphs. For example, height 8
    ''' copies 256*8 = 2048 bytes.
    ''' </summary>
    Private Function PrepareFont(ByVal f As ISystemFont) As Byte()
        Dim r As Byte() = {}
        Dim size As Integer = 256 * (f.Height)
        ReDim r(size - 1)
        Array.ConstrainedCopy(f.FontBits, 6, r, 0, size)
        Return r
    End Function
    ''' <summary>
    ''' Inverse of PalToColors, and c needs at least 16 entries. 255 becomes 63 and 128 becomes
    ''' 31.62, which is stored as 32. Reading 32 back gives 130, so a palette can shift slightly
    ''' over a save and load.
    ''' </summary>
    Private Function PreparePalette(ByVal c As Color()) As Byte()
        Dim r As Byte() = {}
        ReDim r(47)
        For n As Integer = 0 To 15
            r(n * 3) = c(n).R / 255 * 63
            r(n * 3 + 1) = c(n).G / 255 * 63
            r(n * 3 + 2) = c(n).B / 255 * 63
        Next
        Return r
    End Function

    Public ReadOnly Property CanSave As Boolean Implements IFileFormat.CanSave
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Fixes maxX and LinesUsed first, because the header and the cell writer both read them. It
    ''' then appends header, palette, font, cells and SAUCE in the order Load reads them back.
    ''' </summary>
    Public Function GetBytes(oCan As ICanvas, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim pause = oPaintSettings.PauseTimer
        If pause = False Then oPaintSettings.PauseTimer = True
        Dim origunsaved = oCan.UnsavedChanges
        ' The flag is cleared while the bytes are built and restored afterwards, so a call to
        ' GetBytes leaves UnsavedChanges as it found it.
        oCan.UnsavedChanges = False
        maxX = oCan.PageSize.Width
        LinesUsed = oCan.LinesUsed(False)
        Dim buff As Byte()
        Dim r As Byte() = PrepareHeader(oCan)
        If oCan.bHasCustomPal Then
            Dim pal As Byte() = PreparePalette(oCan.CustomPal)
            r = Bin.BinFunctions.MergeByteArrays(r, pal)
        End If

        If oCan.bHasCustomFnt Then
            Dim Font As Byte() = PrepareFont(oCan.CustomFont)
            r = Bin.BinFunctions.MergeByteArrays(r, Font)
        End If


        ' Writes hard spaces and end markers as plain spaces (32), so the editor's special markers
        ' never reach the file.
        buff = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32)
        r = Bin.BinFunctions.MergeByteArrays(r, buff)

        oSauce = oCan.oSauce
        If oSauce IsNot Nothing Then
            ' FileSize is taken before the SAUCE record is appended, so it counts only the header,
            ' palette, font and cells.
            oSauce.FileSize = r.Length
            oSauce.TInfo1 = maxX
            oSauce.TInfo2 = LinesUsed
            r = Bin.BinFunctions.MergeByteArrays(r, oSauce.toByteArray)
        End If

        oCan.UnsavedChanges = origunsaved
        ' The timer is resumed only if this call was the one that paused it.
        If pause = False Then oPaintSettings.PauseTimer = False
        Return r
    End Function


    ''' <summary>
    ''' Writes LinesUsed rows of maxX cells, each as a character byte then an attribute byte. For
    ''' example, bg 1 and col 15 give "1F", which is 0x1F. Columns beyond oScr.Width are padded with
    ''' spcchar on 7/0. With LinesUsed 0 the result is empty.
    ''' </summary>
    Public Function GetBytes(oScr As IScreenCharPage, hardspc As Byte, endchar As Byte, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim br As New List(Of Byte)
        Dim last As Integer = LinesUsed - 1
        If maxX >= 0 And last >= 0 Then
            For y As Integer = 0 To last
                For x As Integer = 0 To maxX - 1
                    Dim c As Byte = spcchar
                    Dim col As Byte = 7
                    Dim bg As Byte = 0
                    If x < oScr.Width Then
                        With oScr(x, y)
                            bg = .BackColor
                            col = .ForeColor(False)
                            c = .DosChar
                            If c = hardspc Or c = endchar Then c = spcchar
                        End With
                    End If
                    br.Add(c)
                    br.Add(Convert.ToInt32(Hex(bg) & Hex(col), 16))
                Next
            Next
        End If
        Return br.ToArray
    End Function
    ''' <summary>
    ''' Uses the page's own hard space and end marker, with 32 as the replacement.
    ''' </summary>
    Public Function GetBytes(oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function
    Public Function GetBytes(oScr As IScreenCharPage, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function

    ''' <summary>
    ''' The canvas argument is unused. The file goes through LoadAnsi, and Nothing is returned when
    ''' the file is missing.
    ''' </summary>
    Public Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = sFile

        Dim a As Byte()
        Dim oSauce As SauceMeta = Nothing

        SetState(eStatus.LoadFile)
        If IO.File.Exists(sFile) Then
            a = Bin.BinFunctions.ReadBinaryFile(sFile)
            oSauce = LoadAnsi(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, a))
        End If
        Return oSauce

    End Function

    Public Function Load(aFile As Byte(), Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load

        ' Without a canvas this goes to the byte-array overload and LoadAnsi. With a canvas, the
        ' canvas decoder resets FileName to "NEW.XB". canvas.oSauce is returned, which stays
        ' Nothing unless a SAUCE record was found.
        If canvas Is Nothing Then Return Load(aFile)
        FileName = "New.ANS"
        SetState(eStatus.LoadFile)

        Load(canvas, aFile)
        Return canvas.oSauce

    End Function

    Public Function SaveFile(ocan As ICanvas, sFile As String, Optional opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        ' GetBytes runs outside the Try, so its exceptions reach the caller. Only delete and write
        ' errors become False.
        Dim b As Byte() = GetBytes(ocan, opt)
        Dim success As Boolean
        Try
            If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
            IO.File.WriteAllBytes(sFile, b)
            success = True
        Catch ex As Exception
            success = False
        End Try

        Return success
    End Function


    ''' <summary>
    ''' Stays -1 until the canvas decoder copies the canvas font size.
    ''' </summary>
    Public Shadows Property FontWidth As Integer = -1 Implements IFileFormat.FontWidth

    Public Shadows Property FontHeight As Integer = -1 Implements IFileFormat.FontHeight


    Private _State As eStatus = eStatus.NewObject
    Public ReadOnly Property State As eStatus Implements IFileFormat.State
        Get
            Return _State
        End Get
    End Property

    ''' <summary>
    ''' StateChanged is raised only on a real change, so repeated SetState calls with the same
    ''' value, as Load makes, raise nothing.
    ''' </summary>
    Private Sub SetState(newState As eStatus)
        If Not newState.Equals(_State) Then
            _State = newState
            RaiseEvent StateChanged(Me, _State)
        End If
    End Sub

End Class
