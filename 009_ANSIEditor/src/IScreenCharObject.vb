''' <summary>
''' Defines the standard interface to define all properties and methods for a ScreenCharObject
''' </summary>
Public Interface IScreenCharObject
    ''' <summary>
    ''' Represents the X Property of the ScreenChar
    ''' </summary>
    Property X As Long
    ''' <summary>
    ''' Represents the Y Property of the ScreenChar
    ''' </summary>
    Property Y As Long
    ''' <summary>
    ''' Represents the FC (Foreground Color) Property of the ScreenChar
    ''' </summary>
    Property FC As Byte
    ''' <summary>
    ''' Represents the BC (Background Color) Property of the ScreenChar
    ''' </summary>
    Property BC As Byte
    ''' <summary>
    ''' Represents the DC (DOS Character) Property of the ScreenChar
    ''' </summary>
    Property DC As Byte
    ''' <summary>
    ''' Represents the BL (Blink) Property of the ScreenChar
    ''' </summary>
    Property BL As Boolean
    ''' <summary>
    ''' Represents the newFC (New Foreground Color) Property of the ScreenChar
    ''' </summary>
    Property newFC As Byte
    ''' <summary>
    ''' Represents the newBC (New Background Color) Property of the ScreenChar
    ''' </summary>
    Property newBC As Byte
    ''' <summary>
    ''' Represents the newDC (New DOS Character) Property of the ScreenChar
    ''' </summary>
    Property newDC As Byte
    ''' <summary>
    ''' Represents the newBL (New Blink State) Property of the ScreenChar
    ''' </summary>
    Property newBL As Boolean
End Interface
