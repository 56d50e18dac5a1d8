Namespace GlobalSupport
Partial Public Module GlobalSupport_Variables

    ''' <summary>
    ''' The outline styles of TheDraw outline fonts (Settings.DefaultOutlineStyle, 0 to 18): for
    ''' each style, the code-page 437 characters that the font's codes 64 to 79 ("@" to "O") are
    ''' drawn with. The codes stand for: blank, horizontal, vertical, the four corners (top-left,
    ''' top-right, bottom-left, bottom-right), the four tees (left, right, top, bottom), the cross,
    ''' then horizontal, vertical, horizontal, vertical again. The styles take turns among single,
    ''' double, single-across/double-down and double-across/single-down lines.
    ''' </summary>
    Public oOutMaps As List(Of Byte()) = OutlineMaps()

    Private Function OutlineMaps() As List(Of Byte())
        Dim sets As Byte()() = {
            New Byte() {32, 196, 179, 218, 191, 192, 217, 195, 180, 194, 193, 197, 196, 179, 196, 179},
            New Byte() {32, 205, 186, 201, 187, 200, 188, 204, 185, 203, 202, 206, 205, 186, 205, 186},
            New Byte() {32, 196, 186, 214, 183, 211, 189, 199, 182, 210, 208, 215, 196, 186, 196, 186},
            New Byte() {32, 205, 179, 213, 184, 212, 190, 198, 181, 209, 207, 216, 205, 179, 205, 179}}
        Dim lst As New List(Of Byte())
        For i As Integer = 0 To 18
            lst.Add(sets(i Mod sets.Length))
        Next
        Return lst
    End Function

End Module
End Namespace
