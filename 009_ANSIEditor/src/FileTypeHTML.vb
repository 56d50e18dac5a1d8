' Exports a character page as a standalone HTML document and loads HTML back onto a canvas.
' GetBytes inlines the CSS template and sizes the container from the used columns and the font
' width. It then emits each row inside PRE, with a SPAN for each run of identical colour classes,
' and escapes characters into entities so the result is pure ASCII. Every load form ends in the
' canvas Load, which resets the canvas name and SAUCE before handing the text to LoadHTML.
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

Partial Public Class FileTypeHTML
    Implements IFileFormat
    Private FontSize As System.Drawing.Size

    Public Property bHasSauce As Boolean Implements IFileFormat.bHasSauce
    Public ReadOnly Property CanSave As Boolean Implements IFileFormat.CanSave
        Get
            Return True
        End Get
    End Property
    Public Property FileName As String Implements IFileFormat.FileName
    Public Function GetBytes(oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, 32, opt)
    End Function
    Public Function GetBytes(oScr As IScreenCharPage, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Return GetBytes(oScr, oScr.HardSpace, oScr.EndMarker, spcchar, opt)
    End Function

    Public Function GetBytes(oScr As IScreenCharPage, hardspc As Byte, endchar As Byte, spcchar As Byte, Optional opt As Object = Nothing) As Byte() Implements IFileFormat.GetBytes
        Dim oChar As ScreenChar
        Dim i As Integer = 0
        Dim colBuffer As Byte
        Dim oEncoder As System.Text.ASCIIEncoding
        Dim lMaxY As Long = 0
        Dim lMaxX As Integer
        Dim lMaxx2 As Long
        ' Pixel width is the used column count times the font width; the row count gets one extra
        ' line while the page still has room.
        lMaxx2 = oScr.ColumnsUsed(True)
        lMaxY = oScr.LinesUsed(False)
        If lMaxY < oScr.Height Then lMaxY = lMaxY + 1
        lMaxX = lMaxx2 * FontSize.Width
        ' The %FONTHEIGHT% and %WIDTH% placeholders in the CSS template are filled with the font
        ' height and the pixel width.
        sCSS = My.Resources.ansicss & vbNewLine
        sCSS = sCSS.Replace("%FONTHEIGHT%", FontSize.Height).Replace("%WIDTH%", lMaxX)
        Dim colorhtml As String = ""

        Dim sContent As String = ""
        Dim sSave As String = sContent & "<!DOCTYPE html>" & vbNewLine & "<html>" & vbNewLine & "<head>" & vbNewLine & sCSS & "</head>" & vbNewLine & "<body>" & vbNewLine & "<DIV class=""ANSICSS"" style=""width:" & lMaxX.ToString & "px;""><PRE>"

        Dim sLine As String = ""
        ' Each row covers the full page width, not just the used columns.
        For YLoop As Integer = 0 To lMaxY - 1
            For XLoop As Integer = 0 To oScr.Width - 1
                Dim sChar As String = ""
                Dim sNextColor As String = ""
                oChar = oScr(XLoop, YLoop)
                colBuffer = oChar.BackColor

                ' A class name is C plus the foreground in hex and B plus the background in hex.
                ' With ice colours a blinking cell brightens the background by 8 instead;
                ' otherwise the class BL is added. Example: foreground 14, background 1, blinking
                ' gives "CE B9" with ice colours and "CE B1 BL" without.
                sNextColor = "C" & Hex(oChar.ForeColor(False)).ToString.ToUpper
                If oPaintSettings.UseIceColors Then
                    If oChar.Blink Then colBuffer += 8
                    sNextColor = sNextColor & " B" & Hex(colBuffer).ToString.ToUpper
                Else
                    sNextColor = sNextColor & " B" & Hex(colBuffer).ToString.ToUpper
                    If oChar.Blink Then
                        sNextColor &= " BL"
                    End If
                End If

                ' A new SPAN opens only when the class changes, closing the previous one;
                ' colorhtml is cleared after each row so every row starts its own SPAN.
                If Not colorhtml = sNextColor Then
                    If Not colorhtml = "" Then
                        sLine &= "</SPAN>"
                    End If
                    sLine &= "<SPAN CLASS=""" & sNextColor & """>"
                    colorhtml = sNextColor
                End If
                ' Codes above 127 use the named entry from aCP437HTML when it has one, and
                ' otherwise a numeric reference from aCP437. Codes 32 and below become &nbsp; and
                ' the HTML special characters are escaped.
                If oChar.DosChar > 127 Then
                    If Not aCP437HTML(oChar.DosChar - 128) = "" Then
                        sChar = aCP437HTML(oChar.DosChar - 128)
                    Else
                        sChar = "&#" & aCP437(oChar.DosChar).ToString & ";"
                    End If
                ElseIf oChar.DosChar <= 32 Then
                    sChar = "&nbsp;"
                ElseIf oChar.DosChar = 34 Then
                    sChar = "&quot;"
                ElseIf oChar.DosChar = 60 Then
                    sChar = "&lt;"
                ElseIf oChar.DosChar = 62 Then
                    sChar = "&gt;"
                ElseIf oChar.DosChar = 38 Then
                    sChar = "&amp;"
                Else
                    sChar = Chr(oChar.DosChar)
                End If
                sLine &= sChar
            Next
            sLine &= "</SPAN>" & vbNewLine
            colorhtml = ""
        Next
        sSave = sSave & sLine & "</PRE></DIV>" & vbNewLine & "</body>" & vbNewLine & "</html>" & vbNewLine
        ' ASCII encoding holds, because every code above 127 was written as an entity.
        oEncoder = New System.Text.ASCIIEncoding
        Return oEncoder.GetBytes(sSave)
    End Function

    ''' <summary>
    ''' A path is read as text and keeps its name; a byte array is decoded as ASCII and named
    ''' NEW.HTML.
    ''' </summary>
    Public Sub Load(ocan As ICanvas, oFile As Object) Implements IFileFormat.Load
        FileName = If(TypeOf oFile Is String, CStr(oFile), "NEW.HTML")
        ocan.FileName = FileName
        ocan.oSauce = Nothing
        LoadHTML(ocan, If(TypeOf oFile Is String, IO.File.ReadAllText(FileName), Text.Encoding.ASCII.GetString(CType(oFile, Byte()))))
        ScreenCanvas = ocan.Scr
        RaiseEvent LoadFinished(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Without a canvas, the bytes go to LoadRaw at width 80 and its result is returned; with a
    ''' canvas, the canvas load runs and Nothing is returned.
    ''' </summary>
    Public Function Load(aFile() As Byte, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        If canvas Is Nothing Then Return LoadRaw(Me, aFile, 80)
        Load(canvas, aFile)
        Return Nothing
    End Function

    ''' <summary>
    ''' The file is read as bytes, so the canvas load sees a byte array and names the result
    ''' NEW.HTML rather than the path.
    ''' </summary>
    Public Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta Implements IFileFormat.Load
        Return Load(IO.File.ReadAllBytes(sFile), canvas)
    End Function

    Public Event LoadFinished(Sender As IFileFormat, e As EventArgs) Implements IFileFormat.LoadFinished
    Public Property maxX As Integer Implements IFileFormat.maxX
    Public Property oSauce As ISauceMeta Implements IFileFormat.oSauce
    Public Event ProgressChanged(Sender As IFileFormat, iPos As Integer) Implements IFileFormat.ProgressChanged
    ''' <summary>
    ''' Any existing file is deleted first; an exception while deleting or writing returns False.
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

    Public Property ScreenCanvas As IScreenCharPage Implements IFileFormat.ScreenCanvas
    Public Event StateChanged(Sender As IFileFormat, state As eStatus) Implements IFileFormat.StateChanged
End Class
