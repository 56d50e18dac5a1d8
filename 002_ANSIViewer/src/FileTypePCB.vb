''' <summary>
''' PCBoard colour-code text: "@X" followed by two hex digits sets the background (first digit)
''' and the foreground (second digit) of the text after it. Wildcat's "@bf@" codes set the same
''' two colours. "@CLS@", "@PON@" and "@POFF@" are read and skipped. The result is a screen of
''' ScreenChar rows, as the other file types build.
''' </summary>
Public Class FileTypePCB
    Implements IFileFormat

    ''' <summary>
    ''' Each item is one row: a ScreenChar array of maxX cells built by CreateNewLine. LoadPCB fills
    ''' it, and toAnsiCanvas copies it out.
    ''' </summary>
    Public Property Screen As ArrayList = Nothing Implements IFileFormat.Screen
    Public iLoop As Integer = 0
    Public MinX As Integer = 0
    Public MinY As Integer = 0
    Public Property maxX As Integer = 80 Implements IFileFormat.maxX
    Public ForeColor As Byte = 7
    Public BackColor As Byte = 0
    Public Blink As Boolean = False
    Public Bold As Byte = 0
    Public Reversed As Boolean = False
    ''' <summary>
    ''' The column and row where SetChar writes next. LoadPCB resets both to MinX and MinY before
    ''' parsing.
    ''' </summary>
    Public XPos As Integer = 0
    Public Ypos As Integer = 0

    Public Property oSauce As New SauceMeta Implements IFileFormat.oSauce
    Public Property bHasSauce As Boolean = False Implements IFileFormat.bHasSauce
    Public Property FileName As String = "" Implements IFileFormat.FileName

    Public Sub New()
        maxX = 80
    End Sub

    Public Sub New(ByVal w As Integer)
        maxX = w
    End Sub

    Public Function Load(ByVal sFile As String, Optional ByVal canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = sFile
        Return LoadPCB(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, Bin.BinFunctions.ReadBinaryFile(sFile)))
    End Function

    Public Function Load(ByVal aFile() As Byte, Optional ByVal canvas As ICanvas = Nothing) As SauceMeta Implements IFileFormat.Load
        FileName = "New.PCB"
        Return LoadPCB(Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.NullByteArray, aFile))
    End Function

    ''' <summary>
    ''' Uri.IsHexDigit accepts 0-9, a-f and A-F, so colour codes may use either case.
    ''' </summary>
    Private Function IsHex(ByVal b As Byte) As Boolean
        Return Uri.IsHexDigit(ChrW(b))
    End Function

    ''' <summary>
    ''' Both arguments are ASCII hex digits. The background is masked to 0..7, so "9" gives 1. A
    ''' foreground above 7 becomes a base colour plus Bold 8, so "E" (14) gives ForeColor 6 with
    ''' Bold 8.
    ''' </summary>
    Private Sub SetColors(ByVal bBack As Byte, ByVal bFore As Byte)
        BackColor = CByte(Convert.ToInt32(ChrW(bBack), 16) And 7)
        ForeColor = CByte(Convert.ToInt32(ChrW(bFore), 16))
        If ForeColor > 7 Then
            Bold = 8
            ForeColor -= CByte(8)
        Else
            Bold = 0
        End If
    End Sub

    ''' <summary>aAnsi starts at index 1 (index 0 is the null prefix).</summary>
    Private Function LoadPCB(ByVal aAnsi() As Byte) As SauceMeta
        Dim oRet As SauceMeta = Nothing
        Dim enc As Text.Encoding = Text.Encoding.GetEncoding(437)
        Screen = New ArrayList
        ForeColor = 7 : BackColor = 0 : Bold = 0 : Blink = False : Reversed = False
        XPos = MinX : Ypos = MinY
        ' This adds row MinY, so the first SetChar has a row to write into.
        ChkYPos()
        iLoop = 1
        Do While iLoop <= UBound(aAnsi)
            Dim Ch As Byte = aAnsi(iLoop)
            ' iLeft counts the bytes after the current one. Each code test checks it first, so
            ' reads up to iLoop + 5 stay inside the array.
            Dim iLeft As Integer = UBound(aAnsi) - iLoop
            ' Bytes 64, 88 and 120 are "@", "X" and "x". For "@X1E" the background becomes 1 and
            ' the foreground 14, and all four bytes are consumed without drawing.
            If Ch = 64 AndAlso iLeft >= 3 AndAlso (aAnsi(iLoop + 1) = 88 OrElse aAnsi(iLoop + 1) = 120) AndAlso IsHex(aAnsi(iLoop + 2)) AndAlso IsHex(aAnsi(iLoop + 3)) Then
                SetColors(aAnsi(iLoop + 2), aAnsi(iLoop + 3))
                iLoop += 4
                Continue Do
            End If
            ' The Wildcat form is "@", two hex digits, "@", so "@1E@" gives the same colours as
            ' "@X1E".
            If Ch = 64 AndAlso iLeft >= 3 AndAlso IsHex(aAnsi(iLoop + 1)) AndAlso IsHex(aAnsi(iLoop + 2)) AndAlso aAnsi(iLoop + 3) = 64 Then
                SetColors(aAnsi(iLoop + 1), aAnsi(iLoop + 2))
                iLoop += 4
                Continue Do
            End If
            ' Up to five bytes after "@" are decoded. "CLS@" and "PON@" skip five bytes counting
            ' the "@", and "POFF@" skips six. With only four bytes left, "POFF@" cannot match and
            ' its text is drawn.
            If Ch = 64 AndAlso iLeft >= 4 Then
                Dim sCode As String = enc.GetString(aAnsi, iLoop + 1, Math.Min(5, iLeft))
                If sCode.StartsWith("CLS@") OrElse sCode.StartsWith("PON@") Then
                    iLoop += 5
                    Continue Do
                ElseIf sCode.StartsWith("POFF@") Then
                    iLoop += 6
                    Continue Do
                End If
            End If
            ' For byte 83 the "S" begins the record, and for byte 26 it begins at the next byte.
            ' The bound requires the whole 128-byte record to fit.
            If (Ch = 26 OrElse Ch = 83) AndAlso UBound(aAnsi) >= iLoop + 128 - If(Ch = 83, 1, 0) Then
                Dim iStart As Integer = iLoop + If(Ch = 83, 0, 1)
                If enc.GetString(aAnsi, iStart, 5) = "SAUCE" Then
                    oRet = New SauceMeta
                    ' Continue Do skips the increment at the loop end, so the + 1 steps past the
                    ' index that GetFromByteArray returns.
                    iLoop = oRet.GetFromByteArray(aAnsi, iStart) + 1
                    bHasSauce = True
                    oSauce = oRet
                    Continue Do
                End If
            End If
            ' Only LF starts a new row. CR and byte 26 are dropped, and tabs and NUL are stored as
            ' ordinary cell codes.
            Select Case Ch
                Case 10
                    Ypos += 1
                    XPos = MinX
                    ChkYPos()
                Case 13, 26
                Case Else
                    SetChar(Ch)
            End Select
            iLoop += 1
        Loop
        ' This is Nothing when no SAUCE record was found.
        Return oRet
    End Function

    ''' <summary>
    ''' New rows are spaces in colour 7 on 0, whatever colours are current.
    ''' </summary>
    Public Function CreateNewLine() As ScreenChar()
        Dim tmpLine(maxX - 1) As ScreenChar
        For i As Integer = 0 To maxX - 1
            tmpLine(i) = New ScreenChar(32, 7, 0, False, False)
            If i = maxX - 1 Then tmpLine(i).Update(255)
        Next
        Return tmpLine
    End Function

    ''' <summary>
    ''' Wrapping returns to MinX on the next row, and ChkYPos adds that row at once, so Screen(Ypos)
    ''' is valid for the next write.
    ''' </summary>
    Public Sub SetChar(ByVal c As Byte)
        Screen(Ypos)(XPos) = New ScreenChar(c, CByte(ForeColor + Bold), BackColor, Blink, Reversed)
        XPos += 1
        If XPos > maxX - 1 Then
            Ypos += 1
            XPos = MinX
            ChkYPos()
        End If
    End Sub

    ''' <summary>
    ''' Rows are appended one at a time until Ypos is a valid index. With one row and Ypos 3, three
    ''' rows are added.
    ''' </summary>
    Sub ChkYPos()
        Do While Ypos > Screen.Count - 1
            Screen.Add(CreateNewLine)
        Loop
    End Sub

    ''' <summary>
    ''' Each canvas row is a fresh CreateNewLine array whose cells are cloned from the loaded cells.
    ''' All of this runs under a lock on scr, with layout suspended until RedrawImage.
    ''' </summary>
    Public Sub toAnsiCanvas(ByRef scr As ICanvas)
        If Not Screen Is Nothing Then
            SyncLock scr
                scr.SuspendControlLayout()
                scr.oScreen.Clear()
                scr.oScreen.Capacity = Screen.Count
                scr.AnsiHeight = Screen.Count
                scr.FileName = FileName
                For l As Integer = 0 To Screen.Count - 1
                    scr.oScreen.Add(CreateNewLine)
                    For r As Integer = 0 To maxX - 1
                        CType(scr.oScreen(l)(r), ScreenChar).Clone(Screen(l)(r))
                    Next
                Next
                scr.RedrawImage()
                scr.ResumeControlLayout()
            End SyncLock
        End If
    End Sub
End Class
