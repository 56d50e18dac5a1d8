''' <summary>
''' Undo or redo stack contract: insert, remove and clear items, announcing count changes.
''' </summary>
Public Interface IUndoCollection
    Event CountChanged(ByVal sender As Object, ByVal e As EventArgs)

    Sub ClearItems()
    Sub RemoveItem(ByVal index As Integer)
    Sub InsertItem(ByVal index As Integer, ByVal item As IUndoObject)

End Interface
