''' <summary>
''' Plain value record for one character with its channel, bounds, offset, texture page and X
''' advance; ToString returns only the character.
''' </summary>
Public Structure Character
    Public Property Channel As Integer
    Public Property Bounds As System.Drawing.Rectangle
    Public Property Offset As System.Drawing.Point
    Public Property [Char] As Char
    Public Property TexturePage As Integer
    Public Property XAdvance As Integer

    Public Overrides Function ToString() As String
        Return [Char].ToString
    End Function
End Structure
