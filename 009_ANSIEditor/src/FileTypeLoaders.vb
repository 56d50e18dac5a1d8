Imports System.Text.RegularExpressions

''' <summary>
''' Loading without a canvas: the file is read into a page of its own (ScreenCanvas) and its SAUCE
''' record, or Nothing, is returned.
''' </summary>
Friend Module FileTypeLoaders

    ''' <summary>
    ''' Loads data that carries the one-byte pad in front (as the Load overloads prepare it) into
    ''' a new page of width w.
    ''' </summary>
    Friend Function LoadPadded(ff As IFileFormat, aPadded As Byte(), w As Integer) As SauceMeta
        ' The result has one byte fewer than the input, with the pad at index 0 dropped. An input
        ' of 5 bytes gives 4, and an empty or 1-byte input gives an empty array.
        Dim aFile(Math.Max(0, aPadded.Length - 1) - 1) As Byte
        If aPadded.Length > 1 Then Array.Copy(aPadded, 1, aFile, 0, aFile.Length)
        Return LoadRaw(ff, aFile, w)
    End Function

    Friend Function LoadRaw(ff As IFileFormat, aFile As Byte(), w As Integer) As SauceMeta
        ' The format parses into a fresh LightCanvas that is w columns by 25 rows. Its page then
        ' becomes ScreenCanvas, so no open canvas is touched.
        Dim c As New LightCanvas(w, 25)
        ff.Load(c, aFile)
        ff.ScreenCanvas = c.Scr
        ' The canvas's oSauce is handed back as SauceMeta, which is Nothing when the canvas holds
        ' none.
        Return CType(c.oSauce, SauceMeta)
    End Function

End Module

Partial Public Class FileTypeANS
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
    Private Function LoadAnsi(aFile As Byte()) As SauceMeta
        ' ANSI and ASC pages start maxX columns wide.
        Return LoadRaw(Me, aFile, maxX)
    End Function
End Class

Partial Public Class FileTypeASC
    Private Function LoadASC(aFile As Byte()) As SauceMeta
        Return LoadRaw(Me, aFile, maxX)
    End Function
End Class

Partial Public Class FileTypeWC2
    Private Function LoadWC2(aPadded As Byte()) As SauceMeta
        Return LoadPadded(Me, aPadded, maxX)
    End Function
End Class

Partial Public Class FileTypeXBIN
    Private Function LoadAnsi(aPadded As Byte()) As SauceMeta
        ' XBIN loads into a page of a fixed 80 columns rather than maxX.
        Return LoadPadded(Me, aPadded, 80)
    End Function
End Class

Partial Public Class FileTypeHTML

    Private sCSS As String = ""
    ''' <summary>
    ''' The -1 defaults stay until a caller sets a font size here.
    ''' </summary>
    Public Property FontWidth As Integer = -1 Implements IFileFormat.FontWidth
    Public Property FontHeight As Integer = -1 Implements IFileFormat.FontHeight
    Public ReadOnly Property State As eStatus = eStatus.NewObject Implements IFileFormat.State

    Public Sub New()
        ' The size starts from the current code-page font, and GetBytes replaces it with the
        ' exported canvas's font size.
        FontSize = New System.Drawing.Size(Fonts.FntMgr.CurrFont.Width, Fonts.FntMgr.CurrFont.Height)
    End Sub

    Public Function GetBytes(oCan As ICanvas, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        FontSize = New System.Drawing.Size(oCan.FontSize.Width, oCan.FontSize.Height)
        Return GetBytes(oCan.Scr, oCan.CustomFont.Font.HardSpace, oCan.CustomFont.Font.EndMarker, 32, opt)
    End Function

    ''' <summary>
    ''' Reads a page written by GetBytes: one line of SPANs per row, classes C(fore) B(back) and
    ''' BL (blink), a background above 7 meaning a blinking cell in ice colours, characters plain
    ''' or as the entities GetBytes writes.
    ''' </summary>
    Private Sub LoadHTML(ocan As ICanvas, sHTML As String)
        ' Both tags are found case-insensitively, and the 5 added later skips the length of
        ' "<PRE>".
        Dim iStart As Integer = sHTML.IndexOf("<PRE>", StringComparison.OrdinalIgnoreCase)
        Dim iEnd As Integer = sHTML.IndexOf("</PRE>", StringComparison.OrdinalIgnoreCase)
        ' Without both tags in order, nothing is read and the page and its undo trapping stay as
        ' they were.
        If iStart < 0 Or iEnd < iStart Then Exit Sub
        ' CR is removed so CRLF and LF files split alike, and each line index becomes row y.
        Dim aLines As String() = sHTML.Substring(iStart + 5, iEnd - iStart - 5).Replace(vbCr, "").Split(CChar(vbLf))
        ' Colours are hex, so "C0F B1" gives fore 15 and back 1.
        Dim rSpan As New Regex("<SPAN CLASS=""C([0-9A-F]+) B([0-9A-F]+)( BL)?"">(.*?)</SPAN>", RegexOptions.IgnoreCase)
        ' Entities come before the single character so that an entity is consumed whole as one
        ' cell.
        Dim rChar As New Regex("&#(\d+);|&\w+;|.")
        ' Undo trapping is off for the bulk writes and switched on again before PageSaved.
        ocan.Scr.trapUndo = False
        For y As Integer = 0 To aLines.Length - 1
            ' An empty line still advances y, so it stays a blank row.
            If aLines(y) = "" Then Continue For
            Dim x As Integer = 0
            For Each m As Match In rSpan.Matches(aLines(y))
                Dim fc As Integer = Convert.ToInt32(m.Groups(1).Value, 16)
                Dim bc As Integer = Convert.ToInt32(m.Groups(2).Value, 16)
                ' A background of 12 gives blink with background 4.
                Dim bl As Boolean = m.Groups(3).Success Or bc > 7
                If bc > 7 Then bc -= 8
                For Each c As Match In rChar.Matches(m.Groups(4).Value)
                    ' The page only grows, by as much as the current cell needs.
                    If x >= ocan.Scr.Width Then ocan.Scr.Size = New MySize(x + 1, ocan.Scr.Height)
                    If y >= ocan.Scr.Height Then ocan.Scr.Size = New MySize(ocan.Scr.Width, y + 1)
                    ocan.Scr(x, y).Update(HTMLCharToByte(c), CByte(fc), CByte(bc))
                    ocan.Scr(x, y).Blink = bl
                    x += 1
                Next
            Next
        Next
        ocan.Scr.trapUndo = True
        ocan.Scr.PageSaved()
    End Sub

    Private Shared Function HTMLCharToByte(c As Match) As Byte
        Select Case c.Value
            Case "&nbsp;" : Return 32
            Case "&quot;" : Return 34
            Case "&lt;" : Return 60
            Case "&gt;" : Return 62
            Case "&amp;" : Return 38
        End Select
        If c.Groups(1).Success Then
            ' The code point is looked up in aCP437, so &#9617; (&H2591) gives 176. A code point
            ' that is missing gives -1, which And 255 turns into 255.
            Return CByte(Array.IndexOf(aCP437, CInt(c.Groups(1).Value)) And 255)
        ElseIf c.Value.Length > 1 Then
            ' The named entity's position is offset by 128, so "&eacute;" gives 130. An unknown
            ' name gives 127.
            Return CByte((Array.IndexOf(aCP437HTML, c.Value) + 128) And 255)
        End If
        ' Any other single character keeps the low byte of its UTF-16 code.
        Return CByte(AscW(c.Value) And 255)
    End Function

End Class
