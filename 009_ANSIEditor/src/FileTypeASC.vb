Imports ANSI_Editor.Bin
Imports ANSI_Editor.ScreenChar
Imports ANSI_Editor.Win32Imports
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

Partial Public Class FileTypeASC
    Implements IFileFormat

    Public Property ScreenCanvas As IScreenCharPage = Nothing Implements IFileFormat.ScreenCanvas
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

    Public LinesUsed As Integer = -1
    Private Colors As Color()
    Public Event ProgressChanged(sender As IFileFormat, iProgress As Integer) Implements IFileFormat.ProgressChanged
    Public Event LoadFinished(sender As IFileFormat, e As System.EventArgs) Implements IFileFormat.LoadFinished
    Public Event StateChanged(sender As IFileFormat, iState As eStatus) Implements IFileFormat.StateChanged

    Public Property FontWidth As Integer = -1 Implements IFileFormat.FontWidth
    Public Property FontHeight As Integer = -1 Implements IFileFormat.FontHeight

    Public ReadOnly Property State As eStatus = eStatus.NewObject Implements IFileFormat.State
    Private Sub SetState(newState As eStatus)
        ' StateChanged fires only on a real change, so a repeated SetState with the same value
        ' raises nothing.
        If Not newState.Equals(_State) Then
            _State = newState
            RaiseEvent StateChanged(Me, _State)
        End If
    End Sub

    Private multiplier As Double = 0
    Private iLastPos As Integer = 0

    Public Sub New()
        maxX = 80
    End Sub

    Public Sub New(ByVal w As Integer)
        maxX = w
    End Sub

    Public Function Load(ByVal sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        SetState(eStatus.LoadFile)
        FileName = sFile
        Dim yFile() As Byte
        Dim oSauce As SauceMeta = Nothing
        ' A missing file returns Nothing without touching the state beyond LoadFile.
        If System.IO.File.Exists(sFile) Then
            yFile = BinFunctions.ReadBinaryFile(sFile)
            oSauce = LoadASC(yFile)
        End If
        Return oSauce
    End Function

    Public Function Load(ByVal aFile As Byte(), Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        SetState(eStatus.LoadFile)
        FileName = "New.ASC"
        Return LoadASC(aFile)
    End Function

    Public Sub Load(ByVal ocan As ICanvas, ByVal oFile As Object) Implements IFileFormat.Load
        SetState(eStatus.LoadFile)
        Dim yFile() As Byte
        Dim x As New List(Of Byte)

        Dim k As Integer
        Dim c As Integer
        Dim iCol As Integer
        Dim temp As String
        Dim tempupdate As Boolean
        Dim b As Integer
        Dim z As Integer
        Dim jj As Integer
        Dim tmpMaxY As Integer
        Dim sFile As String = "NEW.ASC"

        If TypeOf oFile Is String Then
            sFile = DirectCast(oFile, String)
            If System.IO.File.Exists(sFile) Then
                x.AddRange(BinFunctions.ReadBinaryFile(sFile))
            End If
        ElseIf TypeOf oFile Is Byte() Then
            x.AddRange(DirectCast(oFile, Byte()))
        Else
            Exit Sub
        End If
        SetState(eStatus.LoadFile)

        ' Index 0 holds the prepended placeholder, so the byte-order-mark tests and the main
        ' loop read the file's own bytes from index 1 onward.
        yFile = BinFunctions.MergeByteArrays(BinFunctions.NullByteArray(), x.ToArray)
        FileName = sFile

        ' Without a canvas, only FileName is set and nothing is drawn.
        If ocan Is Nothing Then Exit Sub

        ocan.FileName = sFile
        ocan.oSauce = Nothing
        ' Undo recording stays off while cells are filled, so the import is not added as an
        ' undo step. It is turned back on, and the page is marked saved, once loading ends.
        ocan.Scr.trapUndo = False
        FontWidth = ocan.FontSize.Width
        FontHeight = ocan.FontSize.Height
        Me.Colors = ocan.CustomPal
        ' The canvas width is forced to maxX before loading, and decoding a byte-order mark
        ' may widen maxX after that.
        If ocan.AnsiWidth <> maxX Then
            ocan.AnsiWidth = maxX
        End If
        multiplier = 0
        iLastPos = 0

        ' Input without a decoded mark starts at 130 rows. The canvas grows whenever a line
        ' break or a wrap passes the last row.
        tmpMaxY = 130

        If yFile.Length >= 6 Then
            ' Check for Header
            'UTF-7
            Dim myenc As Text.Encoding = Text.Encoding.GetEncoding(437)
            Dim reader As String = ""
            Dim xenc As Text.Encoding = Nothing
            Dim nHeader As Integer = 0

            If yFile(1) = &H2B AndAlso yFile(2) = &H2F AndAlso
                yFile(3) = &H76 AndAlso yFile(4) = &H38 AndAlso
                yFile(5) = &H2D Then
                xenc = New System.Text.UTF7Encoding
                nHeader = 6
            ElseIf yFile(1) = &H0 AndAlso yFile(2) = &H0 AndAlso
                yFile(3) = &HFE AndAlso yFile(4) = &HFF Then
                xenc = New System.Text.UTF32Encoding(True, True)
                nHeader = 5
            ElseIf yFile(1) = &HFF AndAlso yFile(2) = &HFE AndAlso
                yFile(3) = &H0 AndAlso yFile(4) = &H0 Then
                xenc = New System.Text.UTF32Encoding
                nHeader = 5

            ElseIf yFile(1) = &HEF AndAlso yFile(2) = &HBB AndAlso
                yFile(3) = &HBF Then
                'UTF-8
                xenc = New System.Text.UTF8Encoding
                nHeader = 4

            ElseIf yFile(1) = &HFF AndAlso yFile(2) = &HFE Then
                'unicode
                xenc = New System.Text.UnicodeEncoding
                nHeader = 3

            ElseIf yFile(1) = &HFE AndAlso yFile(2) = &HFF Then
                ' Uni-Code big endian
                xenc = New System.Text.UnicodeEncoding(True, True)
                nHeader = 3
            End If

            If xenc IsNot Nothing Then
                ' nHeader counts the placeholder plus the mark, e.g. 4 for UTF-8 (1 + 3
                ' bytes). For a 10-byte array, b2(5) has 6 elements, which matches the 6 bytes
                ' copied from index 4.
                Dim b2(yFile.Length - (nHeader + 1)) As Byte
                Array.ConstrainedCopy(yFile, nHeader, b2, 0, yFile.Length - (nHeader))
                reader = xenc.GetString(b2)
                ' The decoded text is re-encoded as code page 437 with a new placeholder in
                ' front, so the byte loop below still sees one byte per character and starts
                ' at index 1.
                yFile = BinFunctions.MergeByteArrays(
                   BinFunctions.NullByteArray(),
                   myenc.GetBytes(reader))
                reader = reader.Replace(ControlChars.CrLf, ControlChars.Lf)
                Dim splt As String() = Split(reader, ControlChars.Lf, -1)
                ' The widest line sets the canvas width, and the width never drops below 80.
                ' The line count sets the starting height. This sizing only happens when a
                ' mark was decoded.
                Dim w As Integer = 80

                Dim m As Integer
                tmpMaxY = splt.Length
                For m = 0 To splt.Length - 1
                    If splt(m).Length > w Then
                        w = splt(m).Length
                    End If
                Next
                splt = Nothing
                maxX = w
            End If
        End If

        ocan.oSauce = Nothing
        ocan.Scr.trapUndo = False
        ocan.Scr.Size = New MySize(maxX, tmpMaxY)
        ocan.Scr.DefaultForeColor = 7
        ocan.Scr.DefaultBackColor = 0
        iCol = 0
        k = 0
        temp = ""

        ForeColor = 7
        BackColor = 0
        LineWrap = True
        Blink = False
        Bold = 0
        Reversed = False
        LinesUsed = 0

        ' Messages are pumped only when keyboard or mouse input is waiting, which keeps the
        ' form responsive without calling DoEvents for every byte.
        If GetInputState() <> 0 Then
            Application.DoEvents()
        End If
        XPos = MinX
        Ypos = MinY
        'cycle through the chars
        If yFile IsNot Nothing AndAlso
            UBound(yFile) > 0 Then

            iLoop = 1

            SetState(eStatus.ImportFile)

            RaiseEvent ProgressChanged(Me, 0)
            ' Progress runs from 0 to 100 percent of the bytes. The event is raised only when
            ' the rounded value goes up, not once per byte.
            multiplier = CDbl(100 / UBound(yFile))
            While iLoop <= UBound(yFile)
                tempupdate = True
                b = yFile(iLoop)
                ' A 0x1A byte or a letter S may start a metadata record. z is 1 for S, so the
                ' five bytes compared then begin at the S itself rather than after it.
                If b = &H1A Or b = &H53 Then ' second cond 'S'
                    ' sauce record found first char 1A, Dec 26 or Letter S
                    z = CInt(IIf(b = &H53, 1, 0)) ''  adjust for the letter S if we have it
                    ' Check there is room for a sauce record in what is left of this file
                    If (UBound(yFile) >= (iLoop + SauceMeta.RecordLength - z)) Then
                        temp = ""
                        'check for the SAUCE00 or 'Sauce00' id
                        For jj = 1 - z To 5 - z
                            temp = temp & Chr(yFile(iLoop + jj))
                        Next jj
                        If temp = "SAUCE" Then
                            ' found the meta data
                            tempupdate = False
                            'meta data found so get start of meta as an offset from current position
                            ocan.oSauce = New SauceMeta()
                            'skip over the EII stream begin marker
                            iLoop = iLoop + (1 - z)
                            ' Reading continues from the index the record reader returns. The
                            ' increment below then moves one byte past it.
                            iLoop = ocan.oSauce.GetFromByteArray(yFile, iLoop)
                            bHasSauce = True
                        End If
                    End If
                End If
                If tempupdate Then
                    If b = 13 Or b = 10 Then '13 cr, 10 lf
                        Ypos = Ypos + 1
                        If Ypos > ocan.Scr.Height - 1 Then
                            ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
                            LinesUsed = Ypos
                        End If
                        XPos = MinX
                        ' A CR that is followed by LF advances only one line, so CR LF is a
                        ' single break; two LFs give two.
                        If b = 13 AndAlso UBound(yFile) >= iLoop + 1 AndAlso
                           yFile(iLoop + 1) = 10 Then
                            iLoop = iLoop + 1
                        End If
                        tempupdate = False
                    ElseIf b = 0 Then '0 char
                        ' A NUL byte is drawn as a space rather than skipped, so it still
                        ' takes a column.
                        b = 32 '32 is space
                    ElseIf b = 9 Then ' tab found (tab is dec 9)
                        ' Tab stops fall on multiples of 8. For example, XPos 3 gets 5 spaces
                        ' to reach 8, and XPos 8 gets a full 8.
                        c = (8 - XPos Mod 8)
                        'add the spaces required to get to the next tabstop
                        For jj = 1 To c
                            SetChar(" ", ocan)
                        Next
                        tempupdate = False
                    End If
                End If
                If tempupdate Then SetChar(Chr(b), ocan)

                iLoop = iLoop + 1

                If Math.Round(multiplier * (iLoop - 1), 0) > iLastPos Then
                    iLastPos = CInt(Math.Round(multiplier * (iLoop - 1), 0))
                    RaiseEvent ProgressChanged(Me, iLastPos)
                End If
                If GetInputState() <> 0 Then
                    Application.DoEvents()
                End If
            End While
        End If
        ' The canvas is cut back to the last row reached, so spare rows from the default
        ' height are dropped.
        If Ypos < ocan.Scr.Height - 1 Then
            ocan.Scr.Size = New MySize(ocan.Scr.Width, Ypos + 1)
        End If
        ocan.Scr.trapUndo = True
        ocan.Scr.PageSaved()
        _ScreenCanvas = ocan.Scr
        SetState(eStatus.ImportCompleted)
        RaiseEvent LoadFinished(Me, EventArgs.Empty)
        ocan.Scr.Refresh()
    End Sub

    Public Function SetChar(ByVal sChar As String, ByRef can As ICanvas) As Boolean
        Dim bMoveRight As Boolean = True
        Dim bReturnValue As Boolean = True
        ' Cells are written only while XPos is inside MinX to maxX - 1. The cursor still moves
        ' when the position is outside that range.
        If XPos >= MinX And XPos < Me.maxX Then
            ' "-1" blanks the current cell, "-2" only advances, and "-3" moves back one cell
            ' without writing.
            If sChar = "-1" Or sChar = "-2" Or sChar = "-3" Then
                Select Case sChar
                    Case "-1" 'backspace (current pos become space only)
                        Call can.Scr.Item(XPos, Ypos).Update(32, ForeColor + Bold, BackColor, Blink)
                    Case "-2" 'ignore (delete / backspace)
                    Case "-3"
                        bMoveRight = False
                End Select
            ElseIf sChar.Length = 1 Then
                ' Bold is added to the foreground colour index instead of being stored
                ' separately.
                Call can.Scr.Item(XPos, Ypos).Update(CByte(Asc(sChar)), ForeColor + Bold, BackColor, Blink)
            End If
        End If
        If bMoveRight Then
            XPos = XPos + 1
            ' Passing the last column wraps to column 0 of the next row, and the page grows to
            ' hold that row.
            If XPos > Me.maxX - 1 Then
                Ypos = Ypos + 1
                XPos = 0
            End If
            If Ypos + 1 > can.Scr.Height Then
                ' Yoffset is only pushed down once the page is taller than 25 rows.
                If can.Scr.Height > 25 Then
                    Yoffset = Yoffset + (Ypos - can.Scr.Height)
                End If
                If Ypos > can.Scr.Height - 1 Then
                    can.Scr.Size = New MySize(can.Scr.Width, Ypos + 1)
                    LinesUsed = Ypos
                End If
            End If
        Else
            XPos = XPos - 1
            ' Moving back from the first column goes to the last column of the row above. At
            ' the top-left cell it stays put and returns False.
            If XPos < MinX Then
                Ypos = Ypos - 1
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    bReturnValue = False
                Else
                    XPos = Me.maxX - 1
                End If
            End If
            If Ypos < Yoffset Then
                Yoffset = Ypos
            End If
        End If
        Return bReturnValue
    End Function

    Public ReadOnly Property CanSave As Boolean = True Implements IFileFormat.CanSave
    ''' <summary>
    ''' get file as byte array for externally writing the file
    ''' </summary>
    ''' <param name="ocan">current CANVAS to save</param>
    ''' <returns>byte array of the saved bytes</returns>
    ''' <remarks></remarks>
    Public Function GetBytes(ByVal oCan As ICanvas, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        ' The caller's timer pause and unsaved-changes flag are saved here and restored before
        ' returning, whatever this method changes in between.
        Dim bPauseTimer As Boolean = oPaintSettings.PauseTimer
        If Not oPaintSettings.PauseTimer Then oPaintSettings.PauseTimer = True
        Dim bDirtyBit As Boolean = oCan.UnsavedChanges
        oCan.UnsavedChanges = False
        Dim iColumns As Long = oCan.ColumnsUsed(True)
        Dim iRows As Long = oCan.LinesUsed(False)

        Dim yRev As Byte() = GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32)
        oSauce = oCan.oSauce
        If oSauce IsNot Nothing Then
            ' FileSize is the text length measured before the record is appended, so it never
            ' includes the record itself.
            oSauce.FileSize = yRev.Length
            ' TInfo1 and TInfo2 get the used column and row counts.
            oSauce.TInfo1 = iColumns
            oSauce.TInfo2 = iRows
            yRev = BinFunctions.MergeByteArrays(yRev, oSauce.toByteArray)
        End If
        ' return the dirty bit to it's original value as different savers
        ' call this module differently and some save all changes and some 
        ' reset the dirty bit.
        oCan.UnsavedChanges = bDirtyBit
        If Not bPauseTimer Then
            oPaintSettings.PauseTimer = False
        End If
        Return yRev
    End Function

#Region "Exporter helper functions"
    Public Function GetBytes(ByVal oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function

    ''' <summary>
    ''' convert screen page back into a file byte array
    ''' </summary>
    ''' <param name="oScr">screen class to convert</param>
    ''' <returns>array of bytes</returns>
    ''' <remarks></remarks>
    Public Function GetBytes(ByVal oScr As IScreenCharPage, ByVal spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function

    ''' <summary>
    ''' convert screen page back into a file byte array
    ''' </summary>
    ''' <param name="oScr">screen class to convert</param>
    ''' <param name="hardspc">the byte to represent a hard space in the file format</param>
    ''' <param name="endchar">the file format end marker or -1 if not used</param>
    ''' <param name="spcchar">this byte value is the char in the chars array that is
    ''' a space, this is used to convert the array index into a file format int.
    ''' we pass it here as it can be different in other file formats</param>
    ''' <returns>array of bytes</returns>
    ''' <remarks></remarks>
    Public Function GetBytes(ByVal oScr As IScreenCharPage,
                       ByVal hardspc As Byte, ByVal endchar As Byte, ByVal spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim lLen As Integer
        Dim lLine As Integer
        Dim lLpos As Integer
        Dim lStep As Integer
        Dim k As Integer
        Dim oChar As IScreenChar

        Dim oRet As New List(Of Byte)
        ' Only rows up to LinesUsed are written. An empty page gives an empty array, and the
        ' record is still appended by the caller.
        lLen = oScr.ColumnsUsed(True) - 1
        lLine = oScr.LinesUsed(False) - 1
        If lLen >= 0 And lLine >= 0 Then
            For lStep = 0 To lLine
                lLpos = lLen
                ' Each row is cut after its last significant cell, and an all-blank row gives
                ' -1 and writes no characters.
                LastChar(oScr(lStep), lLpos, hardspc, endchar, spcchar)
                If lLpos <> -1 Then
                    For k = 0 To lLpos
                        oChar = oScr.Item(k, lStep)
                        ' Hard spaces are written out as spcchar, because the file format has
                        ' no hard-space byte. The page's cell keeps its hard space.
                        If oChar.DosChar = hardspc Then
                            oRet.Add(spcchar)
                        Else
                            oRet.Add(oChar.DosChar)
                        End If
                    Next
                End If
                ' Every written row ends with CR LF, including blank rows.
                oRet.AddRange({13, 10})
            Next
        End If

        Return oRet.ToArray
    End Function
#End Region

    ''' <summary>
    ''' save file to location (chooses format from type loaded under)
    ''' </summary>
    ''' <param name="ocan">canvas buffer to save</param>
    ''' <param name="sFile">destination to save to</param>
    ''' <returns>true and if false use error.message for error info</returns>
    ''' <remarks></remarks>
    Public Function SaveFile(ByVal ocan As ICanvas, ByVal sFile As String, Optional opt As Object = Nothing) As Boolean Implements IFileFormat.SaveFile
        Dim yRev As Byte() = GetBytes(ocan, opt)

        Try
            ' The bytes are written to a side file first, and the old file is only replaced
            ' once that write succeeds. If the write fails, False is returned.
            Dim sTemp As String = sFile & ".tmp"
            System.IO.File.WriteAllBytes(sTemp, yRev)
            If System.IO.File.Exists(sFile) Then System.IO.File.Delete(sFile)
            System.IO.File.Move(sTemp, sFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function LastChar(ByVal al As IScreenCharLine, ByRef lpos As Integer, ByVal hs As Byte, ByVal em As Byte, Optional spc As Byte = 32, Optional bc As Byte = 0) As ScreenChar
        'code the find the last column used in a row
        Dim i As Integer
        Dim clr As ScreenChar = Nothing

        ' A cell counts as used if its character is not a space, hard space or end marker, or
        ' if its background differs from bc. A coloured blank cell is therefore kept.
        For i = al.Count - 1 To 0 Step -1
            If (al.Item(i).DosChar <> spc And
                al.Item(i).DosChar <> hs And
                al.Item(i).DosChar <> em) Or
               al.Item(i).BackColor <> bc Then

                lpos = i
                clr = al.Item(i)
                Exit For

            ElseIf i = 0 Then
                'at the first char, if a space then return -1
                lpos = -1
                Exit For
            End If
        Next i

        Return clr
    End Function

End Class
