''' <summary>
''' One code-page font of the font index (FntMgr_FontCharSet implements it).
''' </summary>
Public Interface IFntMgr_FontCharSet

    ReadOnly Property ID As String
    Property FontBits As Byte()
    Property FontName As String
    Property FontWidth As Byte
    Property FontHeight As Byte
    Property System As Integer
    Property FontID As Integer
    Property SubFontID As Integer
    Property HardSpace As Byte
    Property EndMarker As Byte
    Property ShortName As String
    Property SystemName As String
    Property SubTypeName As String

End Interface
