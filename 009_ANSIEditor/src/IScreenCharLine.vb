''' <summary>
''' One row of cells: width, item count, indexed access, and clearing or resetting the row.
''' </summary>
Public Interface IScreenCharLine
    ReadOnly Property ID As String
    ReadOnly Property Count As Integer
    Default Property Item(ByVal index As Integer) As Object
    Property Width As Integer
    Sub ClearLine(ByVal bc As Byte, ByVal fc As Byte, ByVal c As Byte)
    Sub ResetLine()
End Interface
