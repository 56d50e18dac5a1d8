Imports System.Drawing.Printing

''' <summary>
''' A RichTextBox that prints its text page by page (RTFEditor's print and print preview).
''' </summary>
Public Class RichTextBoxPrintCtrl
    Inherits RichTextBox

    ''' <summary>
    ''' Draws the characters from charFrom on, as many as fit the page's margin bounds, and
    ''' returns the index of the first character not printed (charTo when all were).
    ''' </summary>
    Public Function Print(charFrom As Integer, charTo As Integer, e As PrintPageEventArgs) As Integer
        Dim rest As String = Text.Substring(charFrom, charTo - charFrom)
        Dim chars As Integer, lines As Integer
        Using fmt As New StringFormat(StringFormat.GenericTypographic)
            fmt.Trimming = StringTrimming.Word
            e.Graphics.MeasureString(rest, Font, e.MarginBounds.Size, fmt, chars, lines)
            e.Graphics.DrawString(rest.Substring(0, chars), Font, New SolidBrush(ForeColor), e.MarginBounds, fmt)
        End Using
        Return charFrom + chars
    End Function

End Class
