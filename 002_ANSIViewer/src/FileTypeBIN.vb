' Decodes a BIN text-mode image, a flat run of character and attribute byte pairs, into a grid of
' ScreenChar rows held in Screen, and can copy that grid onto an ICanvas. Both Load overloads
' prepend BinFunctions.NullByteArray() and hand the bytes to LoadBIN. LoadBIN resets the grid, the
' cursor and the colour state, then walks the bytes and writes cells through SetChar. SetChar
' advances XPos/Ypos and grows Screen through ChkYPos. Colour fields are shared state:
' CreateNewLine and SetChar both read whatever LoadBIN last decoded.
#Region "Namespaces"

Imports System.Text
Imports System.IO
Imports System.Array
Imports ANSI_Viewer.Bin

#End Region

Public Class FileTypeBIN : Implements IFileFormat


#Region "Variables"
    Property Screen As ArrayList = Nothing Implements IFileFormat.Screen
    ''' <summary>
    ''' Read position into the merged byte array; LoadBIN leaves it just past the last byte it
    ''' consumed.
    ''' </summary>
    Public iLoop As Integer = 0
    Public MinX As Integer = 0
    Public MinY As Integer = 0
#End Region


#Region "Properties"
    Property maxX As Integer = 80 Implements IFileFormat.maxX


    Property oSauce As SauceMeta = New SauceMeta Implements IFileFormat.oSauce
    Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce


    Property FileName As String = "" Implements IFileFormat.FileName


#End Region


    ''' <summary>
    ''' Current drawing attributes; LoadBIN overwrites them for every pair, and new cells and fresh
    ''' lines take them as they stand.
    ''' </summary>
    Public ForeColor As Byte = 7, BackColor As Byte = 0
    Public LineWrap As Boolean = True, Blink As Boolean = False, Bold As Byte = 0, Reversed As Boolean = False
    Public Yoffset As Integer = 0

    Public LinesUsed As Integer = -1

    Public Sub New()
        maxX = 80
    End Sub

    Public Sub New(w As Integer)
        maxX = w
    End Sub

#Region "Public Loadhandlers"

    Public Function Load(sFile As String, Optional ByVal canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = sFile
        ' A missing file returns Nothing and leaves Screen untouched.
        If File.Exists(sFile) Then
            Dim aAnsi As Byte() = BinFunctions.ReadBinaryFile(sFile)
            Return LoadBIN(BinFunctions.MergeByteArrays(BinFunctions.NullByteArray(), aAnsi))
        End If
        Return Nothing
    End Function


    Public Function Load(aFile As Byte(), Optional ByVal canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = "New.BIN"
        Return LoadBIN(BinFunctions.MergeByteArrays(BinFunctions.NullByteArray(), aFile))
    End Function

#End Region

    Public XPos As Integer = 1
    Public Ypos As Integer = 1

#Region "Private Loaders"


    ''' <summary>
    ''' Returns the SAUCE record only when one was found, otherwise Nothing; Me.oSauce is always
    ''' replaced, with an empty SauceMeta when there is none.
    ''' </summary>
    Private Function LoadBIN(aAnsi As Byte()) As SauceMeta


        'Clear the screen
        Screen = New ArrayList()
        ' Pre-sizes the grid to 130 rows of maxX cells; later rows are appended on demand by
        ' ChkYPos.
        For iLine As Integer = 1 To 130
            Screen.Add(CreateNewLine)
        Next



        Dim TmpChar As Integer
        Dim CharHex As String
        Dim ChkString As String

        Dim i As Integer


        ' Local shadowing the oSauce property, so the return value stays Nothing unless SAUCE is
        ' found.
        Dim oSauce As SauceMeta = Nothing

        ChkString = ""
        CharHex = ""

        bHasSauce = False
        Me.oSauce = New SauceMeta

        'Set colors to default
        ForeColor = 7
        BackColor = 0
        LineWrap = True
        Blink = False
        Bold = 0
        Reversed = False


        LinesUsed = 0


        ' Pumps pending window messages so the UI stays responsive during long loads.
        If Win32Imports.GetInputState <> 0 Then
            Application.DoEvents()
        End If
        XPos = MinX
        Ypos = MinY


        If aAnsi Is Nothing Then Return Nothing

        If Microsoft.VisualBasic.UBound(aAnsi) > 0 Then
            'Start loading the file
            Dim bOkToSet As Boolean
            ' Starts at index 1, so element 0 of the merged array is never read as data.
            iLoop = 1
            Do While iLoop <= UBound(aAnsi)
                'By default we need to change the char
                bOkToSet = True
                'Loop through the data


                'Get the ASCII value of the char
                TmpChar = aAnsi(iLoop)

                'Check for 26 or 83 :)
                If TmpChar = 26 Or TmpChar = 83 Then
                    'Is it an 83
                    Dim iG As Integer = IIf(TmpChar = 83, 1, 0)
                    'IF it is an 83 then use an other value here for
                    'the loops
                    'Check for SAUCE
                    If UBound(aAnsi) >= iLoop + 128 - iG Then
                        'Look ahead to check for SAUCE
                        ChkString = ""
                        ' For a 26 the five bytes after it are read, for an 83 the five starting
                        ' at it, so both the EOF marker path and a bare 'S' match "SAUCE".
                        For i = 1 - iG To 5 - iG
                            ChkString += Chr(aAnsi(iLoop + i))
                        Next i
                        'WE HAVE SAUCE!!
                        If ChkString = "SAUCE" Then
                            bOkToSet = False
                            oSauce = New SauceMeta
                            'do a hard set
                            iLoop = iLoop + 1 - iG
                            ' Positions iLoop on the 'S' and lets SauceMeta parse the record; the
                            ' returned index replaces the read position.
                            iLoop = oSauce.GetFromByteArray(aAnsi, iLoop)
                            Me.oSauce = oSauce
                            bHasSauce = True
                        End If
                    End If
                End If

                If bOkToSet Then
                    ' A trailing character with no attribute byte skips this block and is drawn
                    ' with the previous colours.
                    If UBound(aAnsi) >= iLoop + 1 Then
                        ' Keeps the character code as text while TmpChar is reused for the
                        ' attribute byte; CInt restores it below.
                        ChkString = "" & TmpChar
                        iLoop += 1
                        TmpChar = aAnsi(iLoop)
                        CharHex = Right("0" & Hex(TmpChar), 2)

                        ' Low nibble is foreground, high nibble background: attribute &H1E gives
                        ' "1E", foreground 14, background 1; 14 exceeds 7, so Bold becomes 8 and
                        ' ForeColor 6.
                        ForeColor = HexToDec(Right(CharHex, 1))
                        BackColor = HexToDec(Left(CharHex, 1))

                        If ForeColor > 7 Then
                            Bold = 8
                            ForeColor -= 8
                        Else
                            Bold = 0
                        End If
                        TmpChar = CInt(ChkString)
                        ' Character code 0 is drawn as a space.
                        If TmpChar = 0 Then
                            If Not SetChar(" ") Then
                                iLoop = UBound(aAnsi) + 1
                            End If
                            bOkToSet = False
                        End If
                    End If

                End If

                'If a char (normal or dec) set the char
                If bOkToSet Then
                    If Not SetChar(Chr(TmpChar)) Then
                        iLoop = UBound(aAnsi) + 1
                    End If
                End If

                iLoop += 1
                If Win32Imports.GetInputState <> 0 Then
                    Application.DoEvents()
                End If

            Loop

        End If

        Return oSauce
    End Function

#End Region

    Public Function CreateNewLine() As ScreenChar()
        ' Every cell is a space in the current colours; the last column is additionally updated
        ' with 255.
        Dim arrSc(maxX - 1) As ScreenChar
        For i As Integer = 0 To maxX - 1
            arrSc(i) = New ScreenChar(32, ForeColor + Bold, BackColor, Blink, Reversed)
            If i = maxX - 1 Then arrSc(i).Update(255)
        Next
        Return arrSc
    End Function


    Public Function SetChar(ByVal sChar As String) As Boolean
        Dim lReturn As Boolean = True
        Dim lReturnP As Boolean = True
        ' Writes only when XPos lies in MinX to maxX-1; out-of-range positions still move the
        ' cursor.
        If XPos >= MinX And XPos < maxX Then
            ' "-1" blanks the cell, "-2" only advances, "-3" steps backwards; single characters
            ' from LoadBIN never match these.
            If sChar = "-1" Or sChar = "-2" Or sChar = "-3" Then

                Select Case sChar

                    Case "-1"
                        Screen(Ypos)(XPos) = New ScreenChar(32, ForeColor + Bold, BackColor, Blink, Reversed)

                    Case "-2"


                    Case "-3"
                        lReturn = False

                End Select
            Else
                If sChar.Length = 1 Then
                    Screen(Ypos)(XPos) = New ScreenChar(Asc(sChar), ForeColor + Bold, BackColor, Blink, Reversed)
                End If
            End If
        End If

        If lReturn = True Then
            XPos += 1
            ' Wraps after column maxX-1 to column 0 of the next row, not to MinX.
            If XPos > maxX - 1 Then
                Ypos += 1
                XPos = 0
            End If
            ' Ypos has passed the last row, so rows are appended before the next write indexes
            ' Screen(Ypos).
            If Ypos + 1 > Screen.Count Then
                If Screen.Count > 25 Then
                    Yoffset += Ypos - Screen.Count
                End If
                ChkYPos()
            End If
            Return lReturnP
        Else
            XPos -= 1

            ' Stepping back before MinX moves to the previous row's last column; at MinX/MinY it
            ' clamps and reports False.
            If XPos < MinX Then
                Ypos -= 1
                If Ypos < MinY Then
                    Ypos = MinY
                    XPos = MinX
                    lReturnP = False
                Else
                    XPos = maxX - 1
                End If
            End If
            ' Keeps Yoffset from exceeding the cursor row after moving backwards.
            If Ypos < Yoffset Then Yoffset = Ypos
            Return lReturnP
        End If
    End Function


    Public Sub ChkYPos()
        If Ypos > Screen.Count - 1 Then
            ' Appends just enough rows for Ypos to be a valid index: Count 130 and Ypos 131 adds
            ' 2.
            Dim N As Integer = Ypos + 1 - Screen.Count
            For i As Integer = 1 To N
                Screen.Add(CreateNewLine)
            Next
        End If
    End Sub


    Public Function HexToDec(ByVal strHex As String) As Long
        Dim n As Long
        Dim DecVal As Long
        Dim i As Integer
        'Loop through whole string, start at the back
        n = 0
        ' Walks digits right to left, weighting each by a power of 16: "1E" gives 14 + 1*16 = 30.
        For i = strHex.Length To 1 Step -1
            'Get a single digit from the string.
            n = (InStr("0123456789ABCDEF", UCase(Mid(strHex, i, 1))) - 1)
            If n >= 0 Then
                'If it is a valid digit, add it to the total
                DecVal = DecVal + n * (16 ^ (strHex.Length - i))
            Else
                'Invalid character, end statment.
                DecVal = 0
                ' Any non-hex character makes the result 0; setting i to 0 ends the loop after
                ' Next.
                i = 0
            End If
        Next
        Return DecVal
    End Function

#Region "Public Handlers"

    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        If Screen Is Nothing Then Exit Sub
        ' Locks the canvas so the clear and copy are not interleaved with other code locking the
        ' same object.
        SyncLock scr
            scr.SuspendControlLayout()
            scr.ClearScreen()

            scr.FileName = FileName

            Dim intX As Integer
            For i As Integer = 0 To Screen.Count - 1
                ' Adds a blank row per grid row, then clones each cell into oScreen(i), assuming
                ' the canvas rows line up with Screen rows.
                scr.oScreen.Add(CreateNewLine())
                For intX = 0 To maxX - 1
                    CType(scr.oScreen(i)(intX), ScreenChar).Clone(CType(Screen(i)(intX), ScreenChar))
                Next
            Next


            scr.RedrawImage()
            scr.ResumeControlLayout()
        End SyncLock
    End Sub

#End Region



End Class
