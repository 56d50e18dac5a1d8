''' <summary>
''' One recorded edit: action code, row, affected cells, page, size and colour map.
''' </summary>
Public Interface IUndoObject
    Property cl As Object
    Property Action As Integer
    Property Row As Long
    Property Liste As List(Of IScreenCharObject)
    Property Screen As IScreenCharPage
    Property w As Integer
    Property h As Integer
    Property map As List(Of IColorMapping)
End Interface
