' Reads and writes the ADF character-art layout: a leading byte, a 16-colour palette stored as
' 6-bit VGA values, a 256-glyph font of 16 bytes per glyph, then 80-column character/attribute
' cell pairs, optionally followed by a SAUCE record. The canvas-based Load strips any SAUCE
' record, installs the palette and font as the canvas's custom palette and font, and fills the
' screen page cell by cell while raising ProgressChanged, StateChanged and LoadFinished. The other
' Load overloads either forward to that routine when a canvas is given or hand the prefixed bytes
' to LoadPadded. GetBytes rebuilds the same layout from a canvas in the same order, and SaveFile
' writes it to disk.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports ANSI_Editor.Bin

Public Class FileTypeADF
    Implements IFileFormat

    ''' <summary>
    ''' Backs the oSauce property; GetBytes overwrites it with the canvas's SAUCE record before
    ''' writing.
    ''' </summary>
    Private WithEvents _oSauce As New SauceMeta
    Private _State As eStatus = eStatus.NewObject

    Private Colors As Color()
    ''' <summary>
    ''' Percent per byte (100 divided by the last buffer index), so multiplier times the read
    ''' position gives the progress percentage.
    ''' </summary>
    Private multiplier As Double = 0.0
    ''' <summary>
    ''' Last percentage reported, so ProgressChanged fires only when the rounded value grows.
    ''' </summary>
    Private iLastPos As Integer = 0
    Private _FontWidth As Integer = -1
    Private _FontHeight As Integer = -1
    ''' <summary>
    ''' The canvas loader reuses these as working state: iLoop is the read position in the buffer,
    ''' XPos and Ypos the target cell, LinesUsed the row count derived from the buffer length.
    ''' </summary>
    Public LinesUsed As Integer = 0
    Public iLoop As Integer = 0
    Public XPos As Integer = 1
    Public Ypos As Integer = 1

    Public Event ProgressChanged(ByVal sender As IFileFormat, ByVal PercentDone As Integer) Implements IFileFormat.ProgressChanged
    Public Event LoadFinished(ByVal sender As IFileFormat, ByVal e As EventArgs) Implements IFileFormat.LoadFinished
    Public Event StateChanged(sender As IFileFormat, State As eStatus) Implements IFileFormat.StateChanged

    Public Property ScreenCanvas As IScreenCharPage = Nothing Implements IFileFormat.ScreenCanvas

    Public Property maxX As Integer = 80 Implements IFileFormat.maxX
    Public Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce

    Public Property oSauce As ISauceMeta Implements IFileFormat.oSauce
        Get
            Return _oSauce
        End Get
        Set(value As ISauceMeta)
            _oSauce = value
        End Set
    End Property
    Public Property FileName As String = "" Implements IFileFormat.FileName
    Public Property FontWidth As Integer Implements IFileFormat.FontWidth
        Get
            Return _FontWidth
        End Get
        Set(value As Integer)
            _FontWidth = value
        End Set
    End Property
    Public Property FontHeight As Integer Implements IFileFormat.FontHeight
        Get
            Return _FontHeight
        End Get
        Set(value As Integer)
            _FontHeight = value
        End Set
    End Property
    Public ReadOnly Property State As eStatus Implements IFileFormat.State
        Get
            Return _State
        End Get
    End Property

    ''' <summary>
    ''' StateChanged is raised only when the state actually changes, so repeating the current state
    ''' is silent.
    ''' </summary>
    Private Sub SetState(ByVal newState As eStatus)
        If Not newState.Equals(_State) Then
            _State = newState
            RaiseEvent StateChanged(Me, _State)
        End If
    End Sub

    Public Sub New()
    End Sub
    Public Sub New(ByVal w As Integer)
    End Sub

    ''' <summary>
    ''' Prefixes NullByteArray as the canvas loader does and leaves parsing to LoadPadded; a missing
    ''' file returns Nothing.
    ''' </summary>
    Public Function Load(ByVal sFile As String) As SauceMeta
        Dim buf As Byte(), oSauce As SauceMeta = Nothing
        _FileName = sFile

        If File.Exists(sFile) Then
            buf = BinFunctions.ReadBinaryFile(sFile)
            oSauce = LoadPadded(Me, BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, buf), maxX)
        End If
        Return oSauce

    End Function
    Public Function Load(ByVal aFile As Byte()) As SauceMeta
        _FileName = "New.ADF"
        Return LoadPadded(Me, BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, aFile), maxX)
    End Function

    ''' <summary>
    ''' With a canvas, decoding runs through the canvas loader and the SAUCE record it stored on the
    ''' canvas is returned; without one, the LoadPadded result is returned.
    ''' </summary>
    Public Function Load(ByVal sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        _FileName = sFile

        If Not canvas Is Nothing Then
            Load(canvas, sFile)
        Else
            Return Load(sFile)
        End If

        Return canvas.oSauce
    End Function
    Public Function Load(ByVal aFile As Byte(), Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        FileName = "New.ADF"

        If Not canvas Is Nothing Then
            Load(canvas, aFile)
        Else
            Return Load(aFile)
        End If

        Return canvas.oSauce
    End Function

    ''' <summary>
    ''' oFile may be a path or a byte array; anything else exits before the canvas is touched, with
    ''' the state left at LoadFile. A path to a missing file gives an empty buffer, so no cells are
    ''' decoded.
    ''' </summary>
    Public Sub Load(ByVal ocan As ICanvas, ByVal oFile As Object) Implements IFileFormat.Load
        Call SetState(eStatus.LoadFile)
        Dim SaveBuf() As Byte
        Dim b1 As Integer = 0, b2 As Integer = 0, fg As Integer = 0, bg As Integer = 0
        Dim sPath As String = "NEW.ADF", d() As Byte = New Byte() {}
        Dim fh As Integer = 8, fp As Integer = 16, nChrs As Integer = 256

        If TypeOf oFile Is String Then
            sPath = CStr(oFile)
            If File.Exists(sPath) Then
                d = BinFunctions.ReadBinaryFile(sPath)
            End If
        ElseIf TypeOf oFile Is Byte() Then
            d = CType(oFile, Byte())
        Else
            'do nothing
            Exit Sub
        End If

        Call SetState(eStatus.LoadFile)
        ' Every offset below assumes this prefix: palette components are read from index 2 onward
        ' and the font from index 194 (2 + 192).
        SaveBuf = BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, d)

        FileName = sPath 'moving this up here for use by the various loading functions

        If ocan IsNot Nothing Then
            Dim oSauce As New SauceMeta, c As Byte()
            ' A trailing SAUCE record is removed before parsing so its bytes are not read as
            ' cells.
            If oSauce.HasSauce(SaveBuf, -1, 0) Then
                ocan.oSauce = oSauce
                c = oSauce.StripOffSauceTag(SaveBuf, oSauce.SauceStart, oSauce.SauceLength)
                SaveBuf = c
            Else
                ocan.oSauce = Nothing
            End If

            ocan.FileName = sPath
            ' Undo recording is off while cells are written and turned back on at the end, so
            ' loading does not fill the undo history.
            ocan.Scr.trapUndo = False
            FontWidth = 8
            FontHeight = 16
            Colors = ocan.CustomPal

            If ocan.AnsiWidth <> Me.maxX Then ocan.AnsiWidth = Me.maxX
            multiplier = 0.0
            iLastPos = 0
            LinesUsed = 0
            ' Messages are pumped only when GetInputState reports pending input, keeping the UI
            ' responsive without calling DoEvents on every step.
            If GetInputState <> 0 Then Application.DoEvents()

            ' The buffer must hold at least the prefix, palette and font: 194 + 256 * 16 = 4290
            ' bytes. Shorter buffers skip decoding but still reach the page trimming below.
            If SaveBuf IsNot Nothing AndAlso UBound(SaveBuf) > 0 AndAlso SaveBuf.Length >= 2 * 96 + 2 + nChrs * fp Then
                iLoop = 1
                Call SetState(eStatus.ImportFile)
                RaiseEvent ProgressChanged(Me, 0)
                ' For a last index of 8289 the multiplier is about 0.01206, so read position 4145
                ' reports 50 percent.
                multiplier = 100 / UBound(SaveBuf)
                ' Cell bytes after the 4290-byte header, two per cell, 80 cells per row, rounded
                ' up: 4000 cell bytes give 25 rows, 4001 give 26.
                Dim nLines As Integer = CInt(Math.Ceiling((SaveBuf.Length - 192 - 4096 - 1 - 1) / 2 / 80))
                _maxX = 80
                LinesUsed = nLines
                ocan.PageSize = New MySize(80, nLines)

                'Process:
                'Values between 0 and 15 are the CGA colour codes; each is mapped to its VGA palette entry (00-3F), which holds 6 bit per R, G and B.
                Dim pal() As Integer = {0, 1, 2, 3, 4, 5, 20, 7, 56, 57, 58, 59, 60, 61, 62, 63}
                Colors = New Color(15) {}
                For pL As Integer = 0 To 15
                    ' The extra offset skips the prefix. Each 6-bit component is widened to 8 bits
                    ' by shifting left 2 and copying its top two bits into the low bits, so 63
                    ' becomes 255, 42 becomes 170 and 0 stays 0.
                    Dim idx As Integer = pal(pL) * 3 + 1
                    Colors(pL) = Color.FromArgb(255, CInt(SaveBuf(idx + 1)) << 2 Or SaveBuf(idx + 1) >> 4, CInt(SaveBuf(idx + 2)) << 2 Or SaveBuf(idx + 2) >> 4, CInt(SaveBuf(idx + 3)) << 2 Or SaveBuf(idx + 3) >> 4)
                Next

                ocan.bHasCustomPal = True
                ocan.CustomPal = Colors
                fh = 8
                fp = 16
                nChrs = 256
                Dim fName As String = sPath

                'start fnt mgr content
                Dim fntByte() As Byte = New Byte((nChrs * fp) + 5) {}
                ' Header expected by FntMgr_FontCharSet: fh (8) at index 0, fp (16) little-endian
                ' at index 2, 1 at index 5, glyph bits from index 6. PrepareFont reads the bits
                ' back from the same offset 6.
                fntByte(0) = fh
                fntByte(5) = 1
                BinFunctions.WriteBytesToByteArray(fntByte, BinFunctions.ConvertWordToByteLE(fp), 2)
                Array.ConstrainedCopy(SaveBuf, 2 * 96 + 2, fntByte, 6, nChrs * fp)

                'pass bytes to the FntMgr_FontCharSet class
                Dim iFCharSet As New Fonts.FntMgr_FontCharSet(fntByte, fName, fh, fp, 0, 1, -1, 0, 255, "", "", "")
                'End ADF loading specifics
                ocan.bHasCustomFnt = True
                ocan.CustomFont = New Fonts.FntMgr.SystemFont(iFCharSet, False, ocan.CustomPal)

                iLoop = 2 * 96 + 2 + nChrs * fp 'update ind to image start
                XPos = 0
                Ypos = 0
                ' Each cell is a character byte and an attribute byte, high nibble background and
                ' low nibble foreground: 0x1F gives background 1, foreground 15. The loop stops
                ' when fewer than two bytes remain, so a trailing odd byte is ignored.
                While iLoop + 1 < SaveBuf.Length
                    ' Wrapping is checked before writing, so Ypos advances only when a further
                    ' cell arrives and ends on the last row that received a cell.
                    If XPos = 80 Then
                        XPos = 0
                        Ypos += 1
                    End If


                    b1 = SaveBuf(iLoop)
                    b2 = SaveBuf(iLoop + 1)

                    bg = (b2 And 240) >> 4
                    fg = b2 And 15

                    ocan.Scr(XPos, Ypos).Update(CByte(b1), fg, bg, False)

                    XPos += 1
                    iLoop += 2

                    ' Progress is raised only when the rounded percentage rises, so at most about
                    ' 100 events fire per load.
                    If Math.Round(multiplier * iLoop, 0) > iLastPos Then
                        iLastPos = Math.Round(multiplier * iLoop, 0)
                        RaiseEvent ProgressChanged(Me, iLastPos)
                    End If
                    If GetInputState <> 0 Then Application.DoEvents()
                End While
            End If

            ' Shrinks the page to the last written row plus one; the page is never enlarged here.
            If Ypos < ocan.Scr.Height - 1 Then
                ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
            End If

            ocan.Scr.trapUndo = True
            ' The freshly loaded page becomes the saved baseline before completion is announced.
            ocan.Scr.PageSaved()
            _ScreenCanvas = ocan.Scr
            Call SetState(eStatus.ImportCompleted)
            RaiseEvent LoadFinished(Me, EventArgs.Empty)
            ocan.Scr.Refresh()
        End If
    End Sub

    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
    End Sub

    Public ReadOnly Property CanSave As Boolean = True Implements IFileFormat.CanSave

    ' Procedure used to prepare the palette 
    Private Function PreparePalette(p() As Color) As Byte()
        ' 192 bytes hold 64 entries of three 6-bit components; only the 16 entries listed in pal
        ' are filled and the rest stay zero. The mapping mirrors loading, so colour 6 goes to
        ' entry 20 at offset 60.
        Dim palArr() As Byte = New Byte(191) {}
        Dim pal() As Integer = {0, 1, 2, 3, 4, 5, 20, 7,
                56, 57, 58, 59, 60, 61, 62, 63}
        Dim idx As Integer, b() As Byte
        For n As Integer = 0 To 15
            idx = pal(n) * 3
            b = ColorTo6BitArray(p(n))
            BinFunctions.UpdateByteArray(palArr, b, idx)
        Next
        Return palArr
    End Function

    ' Procedure used to prepare the custom font 
    Private Function PrepareFont(f As ISystemFont) As Byte()
        ' Copies the 4096 glyph bytes (256 glyphs of 16 bytes) past the 6-byte header built during
        ' loading.
        Dim attArr() As Byte = New Byte(4095) {}
        Array.ConstrainedCopy(f.FontBits, 6, attArr, 0, 4096)
        Return attArr
    End Function

    Private Function ColorTo6BitArray(c As Color) As Byte()
        ' Drops the two low bits: 255 becomes 63, which the loader widens back to 255.
        Return New Byte(2) {CByte(c.R >> 2), CByte(c.G >> 2), CByte(c.B >> 2)}
    End Function


    ''' <summary>
    ''' Output follows the order the loader reads: byte 1, 192-byte palette, 4096-byte font, cell
    ''' pairs, then an optional SAUCE record. The paint timer pause and the canvas's UnsavedChanges
    ''' flag are saved first and restored afterwards, so exporting leaves both as they were.
    ''' </summary>
    Public Function GetBytes(ByVal oCan As ICanvas, Optional ByVal opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes

        Dim LastPauseRequest As Boolean = GlobalSupport.oPaintSettings.PauseTimer
        If Not GlobalSupport.oPaintSettings.PauseTimer Then GlobalSupport.oPaintSettings.PauseTimer = True

        Dim p1(), p2(), p3() As Byte
        Dim LastMarkState As Boolean = oCan.UnsavedChanges
        oCan.UnsavedChanges = False
        Dim nWdth As Long = 80
        ' Row count stored in the SAUCE record's TInfo2; the cell data itself is sized by
        ' LinesUsed(True) in the screen overload.
        Dim nHght As Long = oCan.LinesUsed(False)

        p1 = {1}
        p2 = PrepareFont(oCan.CustomFont)
        p3 = PreparePalette(oCan.CustomPal)

        p1 = BinFunctions.MergeByteArrays(p1, p3)
        p1 = BinFunctions.MergeByteArrays(p1, p2)
        Dim p4 As Byte() = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32, Nothing)
        p1 = BinFunctions.MergeByteArrays(p1, p4)

        'Now write sauce information if applicable
        oSauce = oCan.oSauce
        If oSauce IsNot Nothing Then
            ' FileSize is the length before the SAUCE record is appended.
            oSauce.FileSize = p1.Length
            oSauce.TInfo1 = nWdth
            oSauce.TInfo2 = nHght
            p1 = BinFunctions.MergeByteArrays(p1, oSauce.toByteArray)
        End If

        oCan.UnsavedChanges = LastMarkState

        If Not LastPauseRequest Then GlobalSupport.oPaintSettings.PauseTimer = False

        Return p1

    End Function
    ''' <summary>
    ''' Uses the page's own hard space and end marker, with 32 as the replacement character.
    ''' </summary>
    Public Function GetBytes(ByVal oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function
    Public Function GetBytes(ByVal oScr As IScreenCharPage, ByVal spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function

    Public Function GetBytes(ByVal oScr As IScreenCharPage, ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes

        ' Always 80 columns; columns beyond oScr.Width are padded with blank cells (spcchar,
        ' 7 on 0). With no used lines, yLen is −1 and no cell bytes are written.
        Dim bytes As New List(Of Byte)(), xLen As Integer = 80,
            yLen As Integer = oScr.LinesUsed(True) - 1

        If xLen >= 0 And yLen >= 0 Then
            For y As Integer = 0 To yLen
                For x As Integer = 0 To xLen - 1
                    Dim Charbyte As Byte = spcchar, hx As Byte = 7, bg As Byte = 0 'if "hard" space
                    If x < oScr.Width Then
                        With oScr(x, y)
                            bg = CByte(.BackColor) 'background may extend on the last line to 255
                            hx = CByte(.ForeColor(False))
                            Charbyte = .DosChar
                            ' Hard spaces and end markers are written as spcchar, so neither
                            ' marker value reaches the file.
                            If Charbyte = hardspc Or Charbyte = endchar Then Charbyte = spcchar
                        End With
                    End If
                    bytes.Add(Charbyte)
                    ' The attribute is built by joining hex digits: background 1 and foreground 15
                    ' give "1F", which parses to 31.
                    bytes.Add(Convert.ToInt32(Hex(bg) & Hex(hx), 16))
                Next
            Next
        End If
        Return bytes.ToArray
    End Function

    ''' <summary>
    ''' Any existing file is deleted first; an exception while deleting or writing returns False
    ''' instead of propagating. GetBytes runs outside the Try, so its errors still propagate.
    ''' </summary>
    Public Function SaveFile(ByVal ocan As ICanvas, ByVal sFile As String, Optional opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        Dim buf As Byte() = GetBytes(ocan, opt)

        Try
            If File.Exists(sFile) Then File.Delete(sFile)
            File.WriteAllBytes(sFile, buf)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
