' Turns a text-art file into exportable bytes. ExportText picks a loader by extension and walks
' the loaded screen row by row, building a plain line and an HTML line together. It then drops
' trailing blank rows. It returns either UTF-16 text with a byte order mark or a UTF-8 HTML page
' styled by the ansicss resource.
Imports System.IO

Partial Public Class ANSIViewer

    ''' <summary>
    ''' The shown text file as text: its screen, read with the loader its extension names, as
    ''' Unicode text (UTF-16 with byte order mark) or as an HTML page in the ANSI colours.
    ''' Nothing for a file that is not text art.
    ''' </summary>
    Public Function ExportText(ByVal sFile As String, ByVal typ As sExportType) As Byte()
        Dim sExt As String = Path.GetExtension(sFile).ToLower
        ' Only extensions that ExclExt marks as a kind other than AnsiAscii or XBIN are refused.
        ' An extension missing from the table goes on and is read as ANSI.
        If oExclExt.ContainsKey(sExt) AndAlso oExclExt(sExt) <> FileTyp.AnsiAscii AndAlso oExclExt(sExt) <> FileTyp.XBIN Then Return Nothing
        Dim scr As ArrayList
        Select Case sExt
            Case ".xb"
                Dim oXBin As New FileTypeXBIN
                oXBin.Load(sFile)
                scr = oXBin.Screen
            Case Else
                Dim oFile As IFileFormat
                Select Case sExt
                    ' BIN files are loaded 160 columns wide, and every other format 80.
                    Case ".bin" : oFile = New FileTypeBIN(160)
                    Case ".pcb" : oFile = New FileTypePCB(80)
                    Case ".avt" : oFile = New FileTypeAVT(80)
                    Case ".wc2" : oFile = New FileTypeWC2(80)
                    Case ".wc3" : oFile = New FileTypeWC3(80)
                    Case Else : oFile = New FileTypeANS(80)
                End Select
                oFile.Load(File.ReadAllBytes(sFile))
                scr = oFile.Screen
        End Select

        ' Code page 437 gives each DOS byte one Unicode character, so box-drawing bytes appear as
        ' such in both outputs.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(437)
        Dim lstLines As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        Dim pal() As Color = Fonts.FntMgr.aColors
        For Each row As ScreenChar() In scr
            Dim sLine As New System.Text.StringBuilder
            Dim sHtml As New System.Text.StringBuilder
            Dim iLast As Integer = -1
            For x As Integer = 0 To row.Length - 1
                ' The end marker of a line and a null are blanks.
                Dim c As Byte = row(x).DosChar
                If c = 0 OrElse c = Fonts.FntMgr.EndMarker Then c = 32
                Dim ch As String = enc.GetString(New Byte() {c})
                sLine.Append(ch)
                ' Packs fore and back colour into one number, e.g. fore 7 on back 1 gives 7 + 16 =
                ' 23. A new span opens only when this number changes, so a run of same-coloured
                ' cells shares one span.
                Dim iAttr As Integer = row(x).ForeColor + row(x).BackColor * 16
                If iAttr <> iLast Then
                    If iLast <> -1 Then sHtml.Append("</span>")
                    sHtml.AppendFormat("<span style=""color:{0};background-color:{1}"">", ColorTranslator.ToHtml(pal(row(x).ForeColor)), ColorTranslator.ToHtml(pal(row(x).BackColor)))
                    iLast = iAttr
                End If
                sHtml.Append(Net.WebUtility.HtmlEncode(ch))
            Next
            If iLast <> -1 Then sHtml.Append("</span>")
            ' Trailing blanks are cut only from the text line; the HTML row keeps its coloured
            ' padding.
            lstLines.Add(sLine.ToString.TrimEnd)
            sb.Append(sHtml.ToString).Append(vbCrLf)
        Next
        ' Blank lines at the end of the screen are not written.
        Dim iCount As Integer = lstLines.Count
        Do While iCount > 0 AndAlso lstLines(iCount - 1) = ""
            iCount -= 1
        Loop
        If typ = sExportType.HTML Then
            ' Every row in sb ends with a line break, so the split gives one empty element more
            ' than there are rows. Only the first iCount rows, counted on the trimmed text lines,
            ' go into the page.
            Dim aRows As String() = sb.ToString.Split(New String() {vbCrLf}, StringSplitOptions.None)
            Dim sPage As String = "<!DOCTYPE html>" & vbCrLf & "<html><head><meta charset=""utf-8""><title>" & Net.WebUtility.HtmlEncode(Path.GetFileName(sFile)) & "</title>" & vbCrLf &
                "<style>" & My.Resources.ansicss & "</style></head>" & vbCrLf & "<body><pre>" & String.Join(vbCrLf, aRows, 0, iCount) & "</pre></body></html>" & vbCrLf
            Return System.Text.Encoding.UTF8.GetBytes(sPage)
        End If
        Dim sText As String = String.Join(vbCrLf, lstLines.GetRange(0, iCount)) & vbCrLf
        ' Little-endian UTF-16; its preamble is put in front of the text bytes.
        Dim uni As New System.Text.UnicodeEncoding(False, True)
        Return Bin.BinFunctions.MergeByteArrays(uni.GetPreamble, uni.GetBytes(sText))
    End Function
End Class
