' Contract for a bitmap screen font: glyph images by index, cell width and height, character
' count, identifiers for font, system and subtype, raw font bits and glyph bounds.
Imports System.Drawing

Public Interface ISystemFont
    ReadOnly Property ID As String
    ReadOnly Property FontName As String
    ReadOnly Property ShortName As String
    Property Font As IFntMgr_FontCharSet
    ''' <summary>
    ''' Default property, so font(i) returns glyph image i directly.
    ''' </summary>
    Default Property Item(ByVal idx As Integer) As Image
    ReadOnly Property Height As Byte
    ReadOnly Property Width As Byte
    ReadOnly Property NumChars As Short
    ReadOnly Property FontID As Integer
    ReadOnly Property SystemID As Integer
    ReadOnly Property SystemName As String
    ReadOnly Property SubFontID As Integer
    ReadOnly Property SubTypeName As String
    ReadOnly Property HardSpace As Byte
    ReadOnly Property EndMarker As Byte

    ReadOnly Property FontBits As Byte()
    ReadOnly Property ForeGroundBmps As Image()

    Property Bounds As List(Of RectangleF)
End Interface
