''' <summary>
''' A size in cells or pixels; MySize implements it.
''' </summary>
Public Interface IMySize

    Property Width As Integer
    Property Height As Integer
    Property X As Integer
    Property Y As Integer
    ReadOnly Property Area As Integer
    Sub SetMin(s As IMySize)

End Interface
